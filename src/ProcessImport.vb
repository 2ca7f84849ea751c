' Imports songs from a source dataset, dsI, into the local VistaDB song database on a
' BackgroundWorker and logs each step in a rich text box. When the form is shown, loggedIn calls
' StartImport, which points drv at the first row of dsI's first table and starts the worker;
' DoWork calls DownloadSongs once per row and moves drv forward. DownloadSongs looks for a local
' song with the same GUID, gathers the song's child tables, copies its image files into picFolder
' and passes everything to InsertSong, which writes the song and its child rows in one
' transaction. Log lines pass from the worker to the UI thread through strMessage under msgLock.
Imports VistaDB.Provider
Imports VistaDB

Public Class ProcessImport
    Private thisSongID As Integer
    Private thisPLID As Integer
    Private errmessage As String
    Private mbSuccess As Boolean
    ''' <summary>
    ''' Cleared by DownloadSongs or DownloadFile when any image or annotation copy fails; the song
    ''' is only written while it stays True.
    ''' </summary>
    Private mbImgDownloaded As Boolean = True
    ''' <summary>
    ''' True sends InsertSong down the UpdateSong path against dupSongID; DownloadSongs resets it to
    ''' False for every row before deciding.
    ''' </summary>
    Private mbEdit As Boolean = False
    ''' <summary>
    ''' Local SongID of the song with the same GUID, set by DuplicateDate; it is 0 when no match was
    ''' found.
    ''' </summary>
    Private dupSongID As Integer
    ''' <summary>
    ''' DoWork only acts on "Download", the value StartImport sets.
    ''' </summary>
    Private strThreadOp As String        'used to choose which proc is currently running
    ''' <summary>
    ''' Set by GoBackgroundWorker; while it is True the FormClosing handler cancels user closes.
    ''' </summary>
    Private mbUpdating As Boolean = False  'stops import while updating
    ''' <summary>
    ''' 0 skips a song whose GUID already exists locally, 1 replaces it only when the incoming date
    ''' is later, and 2 always replaces it; DownloadSongs treats any other value as no match, so the
    ''' duplicate goes down the insert path.
    ''' </summary>
    Public intOverwrite As Integer        'Overwrite old song or not

    Private mbUploaded As Boolean = False
    ''' <summary>
    ''' Single-line staging field: callers set it and then call AddtoMessage; ProgressChanged also
    ''' shows its last value in lblOperation.
    ''' </summary>
    Private strRTBmessage As String = ""      'Message to add to rtb
    ''' <summary>
    ''' Current row of mgr being imported; DoWork moves it to mgr(drvIndex) after each song.
    ''' </summary>
    Private drv As DataRow
    ''' <summary>
    ''' Zero-based position of drv in mgr; InsertSong steps it back by one when it sees a pending
    ''' cancel before writing.
    ''' </summary>
    Private drvIndex As Integer
    ''' <summary>
    ''' Number of rows in mgr when the import started; DoWork loops exactly this many times.
    ''' </summary>
    Private drvCount As Integer
    ''' <summary>
    ''' Rows of dsI's first table, one per song to import.
    ''' </summary>
    Private mgr As DataRowCollection
    ''' <summary>
    ''' Whole-number progress passed to ReportProgress; DoWork derives it from dblPerc for
    ''' multi-song imports, and DownloadSongs raises it per image for a single-song import.
    ''' </summary>
    Private intPerc As Integer = 0            'Percentage of songs uploaded
    Private mbCancelled As Boolean            'Cancel asked for by operator
    Private mbSongUpdated As Boolean          'Song updated in local database
    Private lastUpdateSong As String = ""     'Final song processed
    Private dsLocal As DataSet
    Private strFilter As String = ""

    Private mbPublisherSong As Boolean
    Private dtCreateDate As DateTime
    Private visibleRows As Integer = 0

    ''' <summary>
    ''' Buffer of log lines that the worker appends to and ProgressChanged empties; both of those go
    ''' through msgLock.
    ''' </summary>
    Private strMessage As String = ""           'Text to be added/inserted in the rtb box
    Private ReadOnly msgLock As New Object
    ''' <summary>
    ''' Unrounded running percentage, so rounding does not build up across songs: three songs give
    ''' 33.33, 66.67 and 100, which round to 33, 67 and 100 rather than ending at 99.
    ''' </summary>
    Private dblPerc As Double = 0
    Private strPLSongs As String
    Private mbConnectionError As Boolean = False
    Private mbLibUpdate As Boolean = False
    ''' <summary>
    ''' Off-screen RichTextBox used by getrtf and getText to load and convert RTF strings.
    ''' </summary>
    Private rtbHidden As RichTextBoxPrintCtrl
    ''' <summary>
    ''' Music key of the song being written, set by setparams and passed on to
    ''' VistaDBConn.UpdateImages.
    ''' </summary>
    Private curMusicKey As String = ""
    ''' <summary>
    ''' Comma-separated GUIDs of link icons that downloadIcons could not add to the local database;
    ''' passed to VistaDBConn.UpdateSongLinks.
    ''' </summary>
    Private missingIconGUIDs As String = ""
    Private uploadedIconGUIDs As String = ""
    Private notUploadedIconGuids As String = ""
    ''' <summary>
    ''' Source of the import: its first table lists the songs, and when fromPMzip is set its named
    ''' tables also supply each song's child rows.
    ''' </summary>
    Public dsI As System.Data.DataSet
    ''' <summary>
    ''' When True, source rows are read with their newer columns (ChordSheet, LyricsText, musicKey
    ''' and so on), and song links with their icons are also read from the import database.
    ''' </summary>
    Public fromvdb5 As Boolean = False
    Public frmCaller As String
    ''' <summary>
    ''' GUID of the song being imported; setparams falls back to it when the song row has no
    ''' songGUID column.
    ''' </summary>
    Private thisSongGUID As String = ""
    ''' <summary>
    ''' Library name handed to VistaDBConn.UpdateSongLibraries for each song.
    ''' </summary>
    Public impLibrary As String = ""
    ''' <summary>
    ''' Progress text such as "2 of 5: title", shown in lblimpdetail.
    ''' </summary>
    Private strsongreport As String = ""
    ''' <summary>
    ''' Count of songs written successfully, reported when the worker finishes.
    ''' </summary>
    Private intCount As Integer = 0
    ''' <summary>
    ''' When True, song child tables come from dsI and image files come from impXMLIO.backupFolder,
    ''' rather than from the import database and its data path.
    ''' </summary>
    Public fromPMzip As Boolean = False
    Public impXMLIO As xmlIO

    ''' <summary>
    ''' Refuses a user close while mbUpdating is True, so the form cannot go away under a running
    ''' worker; closes for other reasons are not blocked.
    ''' </summary>
    Private Sub ProcessImport_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            If mbUpdating = True Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets the two mdlBox filters, applies the user's colours and builds the hidden RichTextBox
    ''' used for RTF conversions; the import itself starts from the Shown handler, not here.
    ''' </summary>
    Private Sub ProcessImport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        mdlBox.intBoxFilter = 0
        mdlBox.intPCFilter = 0
        Me.BackColor = AFmodule.CurrentUser.mainBackColour
        AFmodule.settablelayout(TableLayoutPanel1, 1)
        rtbPM4.BackColor = CurrentUser.controlBackColour
        rtbHidden = New RichTextBoxPrintCtrl
        With rtbHidden
            .Visible = False
            .WordWrap = False
            .Width = 5000
            .Height = 2000
        End With

    End Sub

    ''' <summary>
    ''' Shows the progress panel with a loading message, hides Cancel and the progress bar, and
    ''' pumps messages once so the label paints before StartImport runs. When there are rows,
    ''' StartImport's call to GoBackgroundWorker(True) shows the bar and Cancel again.
    ''' </summary>
    Public Sub loggedIn()    'Can still be called while importing
        pnlProgess.Visible = True
        lblOperation.Text = LanguageStrings.getLangMessage("Loading, please wait ...")
        btnCancel.Visible = False
        pbProcess.Visible = False
        Application.DoEvents()
        mbConnectionError = False
        StartImport()
    End Sub

    ''' <summary>
    ''' Inserts or updates the first Song row of ds, using the current mbEdit and dupSongID. It
    ''' returns a one-line result: a success text, InsertSong's error text plus the title, "Not
    ''' found" for an empty table, or the exception message.
    ''' </summary>
    Private Function AddSong(ds As DataSet) As String   'addsong for admin editor
        Try
            If ds.Tables("Song").Rows.Count > 0 Then
                Dim dr As DataRow = ds.Tables("Song").Rows(0)
                If InsertSong(dr, ds, mdlBox.gUserID) Then
                    Return LanguageStrings.getLangMessage("Song added: ") & dr.Item("DefaultTitle")
                Else
                    Return errmessage & dr.Item("DefaultTitle")
                End If
            Else
                Return "Not found"
            End If
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    Private Function getImportIconDS(thisIconGuids As String) As DataSet
        Try
            Dim ds As New DataSet
            Using thiscon As New VistaDBConnection(AFmodule.importcon.curConString)
                thiscon.Open()
                Dim da As New VistaDBDataAdapter
                Dim sqlSel As New VistaDBCommand
                With sqlSel
                    .Connection = thiscon
                    .CommandType = Data.CommandType.Text
                    Dim guidList() As String = Split(thisIconGuids, "','")
                    Dim paramNames As New List(Of String)
                    For idx As Integer = 0 To guidList.Length - 1
                        paramNames.Add("@g" & idx.ToString)
                        .Parameters.AddWithValue("@g" & idx.ToString, guidList(idx))
                    Next
                    ' downloadIcons reads each returned row by index 0 to 4, so it relies on this
                    ' column order.
                    .CommandText = "Select LinkIcon, iconGUID, defaultName, defaultURL, canAssign from LinkIcons where iconGUID IN(" & String.Join(",", paramNames) & ")"
                    da.SelectCommand = sqlSel
                    da.Fill(ds, "LinkIcons")
                End With
                thiscon.Close()
                Return ds

            End Using
        Catch ex As Exception

        End Try
        ' Reached only when the query threw; the Using block has already disposed the connection.
        Return Nothing
    End Function

    ''' <summary>
    ''' Makes sure each icon GUID in dt exists in the local LinkIcons table. GUIDs with no local row
    ''' are collected, read in one query from the import database and inserted one by one through
    ''' LinkIcon.spLinkIconUpdated. Returns a comma-separated list of GUIDs that could not be
    ''' inserted, or an empty string when every icon was present or added; an unexpected error stops
    ''' the work and returns what had been collected so far.
    ''' </summary>
    Private Function downloadIcons(dt As DataTable) As String
        Dim dr As DataRow
        Dim strIconGuid As String = ""
        Dim strNeededIconGuids As String = ""
        Dim strNotUploadedIcons As String = ""
        Using dbcon As New VistaDBConnection(AFmodule.dbConnections.curConString)
            Try
                dbcon.Open()
                Dim cmd As VistaDBCommand = dbcon.CreateCommand
                cmd.CommandType = Data.CommandType.Text
                ' Cleared here; DownloadSongs stores this function's return value in it
                ' afterwards.
                Me.missingIconGUIDs = ""
                For Each dr In dt.Rows
                    strIconGuid = CStr(dr.Item("iconGUID"))
                    cmd.CommandText = "Select count(iconID) from LinkIcons where iconGUID = @iconGUID"
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@iconGUID", strIconGuid)
                    ' A count of 0 marks the GUID as needed; a GUID that appears in several rows
                    ' of dt is listed once per row.
                    Dim cntslt As Integer = CInt(cmd.ExecuteScalar().ToString())
                    If cntslt = 0 Then
                        If strNeededIconGuids = "" Then
                            strNeededIconGuids = strIconGuid
                        Else
                            strNeededIconGuids &= "," & strIconGuid
                        End If
                    End If
                Next
                Dim ds As DataSet          'dataset containing all new icons
                If strNeededIconGuids <> "" Then
                    ' Commas become "','" to match the separator getImportIconDS splits on, so
                    ' "a,b" is passed as "a','b".
                    ds = getImportIconDS(Replace(strNeededIconGuids, ",", "','"))
                    ' A failed read means none of the needed icons could be fetched, so all of
                    ' them are reported.
                    If ds Is Nothing Then
                        strNotUploadedIcons = strNeededIconGuids
                    Else
                        Try
                            If ds.Tables("LinkIcons").Rows.Count > 0 Then
                                For Each linkdr As DataRow In ds.Tables("LinkIcons").Rows
                                    Try
                                        Dim thisicon As New LinkIcon
                                        With thisicon
                                            .iconID = 0
                                            ' Fields are filled by column index in the order that
                                            ' getImportIconDS selects: LinkIcon, iconGUID,
                                            ' defaultName, defaultURL, canAssign.
                                            .al = CType(linkdr.Item(0), Byte())
                                            .iconGUID = CStr(linkdr.Item(1))
                                            .canAssignIcon = CBool(linkdr.Item(4))
                                            .DefaultName = CStr(linkdr.Item(2))
                                            .DefaultURL = CStr(linkdr.Item(3))
                                            ' An insert that reports failure or throws adds the
                                            ' GUID to the not-uploaded list; either way the loop
                                            ' goes on to the next icon.
                                            If Not .spLinkIconUpdated("insert") Then

                                                If strNotUploadedIcons = "" Then
                                                    strNotUploadedIcons = CStr(linkdr.Item(1))
                                                Else
                                                    strNotUploadedIcons = CStr(strNotUploadedIcons & "," & linkdr.Item(1))
                                                End If
                                            End If
                                        End With
                                    Catch ex As Exception
                                        If strNotUploadedIcons = "" Then
                                            strNotUploadedIcons = CStr(linkdr.Item(1))
                                        Else
                                            strNotUploadedIcons = CStr(strNotUploadedIcons & "," & linkdr.Item(1))
                                        End If
                                    End Try
                                Next
                            Else
                                ' The query ran but found none of the needed GUIDs, so all of them
                                ' are reported as not uploaded.
                                strNotUploadedIcons = strNeededIconGuids
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                End If
            Catch ex As Exception
                'do nothing
            End Try
            dbcon.Close()
        End Using
        Return strNotUploadedIcons
    End Function

    Private Function InsertSong(dr As DataRow, ds As DataSet, intUserID As Integer) As Boolean
        Dim intUpdateResult, intNewKey As Integer
        intNewKey = 0
        ' Starts False, so a failure to open the connection returns False from the outer Catch.
        mbSuccess = False
        Using conlocal As New VistaDBConnection(AFmodule.dbConnections.curConString)
            Try
                conlocal.Open()
                Dim songCmd As VistaDBCommand = conlocal.CreateCommand

                Dim songTrans As VistaDBTransaction = conlocal.BeginTransaction()
                Try
                    With songCmd
                        If mbEdit = True Then       'Update song
                            .CommandText = "UpdateSong"
                            .CommandType = CommandType.StoredProcedure
                            .Transaction = songTrans
                            With .Parameters
                                .Clear()
                                .Add("@SongID", VistaDBType.Int)
                                mbSuccess = dbConnections.addAllparams(songCmd)
                                If mbSuccess Then
                                    .Item("@SongID").Value = Me.dupSongID
                                    ' setparams sets mbSuccess itself, so from here on its result
                                    ' decides whether the song is committed.
                                    setparams(songCmd, dr)
                                    Try
                                        intUpdateResult = songCmd.ExecuteNonQuery
                                    Catch ex As Exception
                                        intUpdateResult = 0
                                    End Try
                                    ' An update that throws or touches no row gets one retry,
                                    ' after the command from dbConnections.setUpdateSongSP has
                                    ' been run on the same connection.
                                    If intUpdateResult = 0 Then
                                        Dim cmd As New VistaDBCommand(dbConnections.setUpdateSongSP, conlocal)
                                        cmd.ExecuteNonQuery()
                                        intUpdateResult = songCmd.ExecuteNonQuery
                                    End If
                                Else
                                    gMsgResult = ShowMessageBox(dbConnections.ErrorMessage, LanguageStrings.getLangMessage("Error"), "OK", "")
                                End If

                            End With
                        Else                   'insert song
                            .CommandText = "AddSong"
                            .CommandType = Data.CommandType.StoredProcedure
                            .Transaction = songTrans
                            With .Parameters
                                .Clear()
                                mbSuccess = dbConnections.addAllparams(songCmd)
                                ' @CreateDate and @Identity are only added on the insert path;
                                ' UpdateSong gets @SongID instead.
                                .Add("@CreateDate", VistaDBType.DateTime)
                                .Item("@CreateDate").Value = dr.Item("CreateDate")
                                .Add("@Identity", VistaDBType.Int)
                                If mbSuccess Then
                                    ' After ExecuteNonQuery, @Identity returns the new SongID,
                                    ' which becomes intNewKey.
                                    .Item("@Identity").Direction = ParameterDirection.Output
                                    Me.setparams(songCmd, dr)
                                Else
                                    gMsgResult = ShowMessageBox(dbConnections.ErrorMessage, LanguageStrings.getLangMessage("Error"), "OK", "")
                                End If
                            End With
                        End If
                        If mbSuccess Then
                            ' A cancel seen before the insert makes this song fail, and drvIndex
                            ' is stepped back by one ahead of DoWork's own increment.
                            If BackgroundWorker1.CancellationPending = True Then
                                Me.errmessage = "Import stopped"
                                Me.BackgroundWorker1.ReportProgress(Me.intPerc)
                                mbSuccess = False
                                Me.drvIndex -= 1
                            Else
                                ' On the update path the statement has already run above, so only
                                ' the insert runs here.
                                If mbEdit = False Then
                                    intUpdateResult = songCmd.ExecuteNonQuery
                                End If

                                ' Exactly one affected row counts as success; 0 or more than one
                                ' fails the song.
                                If intUpdateResult = 1 Then
                                    If mbEdit = True Then
                                        ' An update keeps the existing local key, so the child
                                        ' rows are written against dupSongID.
                                        intNewKey = Me.dupSongID
                                        Me.errmessage = "Updated song"
                                        Dim delcmd As New VistaDBCommand
                                        With delcmd
                                            .Connection = conlocal
                                            .CommandType = Data.CommandType.Text
                                            .Transaction = songTrans
                                            ' All child rows of the existing song are cleared
                                            ' inside the same transaction. The Update calls below
                                            ' can then write them again without doubling up.
                                            .CommandText = "Delete from AuthorLink where SongID = " & dupSongID & "; Delete from BibleLink where SongID = " & dupSongID & "; Delete from TopicLink where SongID = " & dupSongID & "; Delete from SongImages where SongID = " & dupSongID & "; Delete from SongChordAnnots where SongID = " & dupSongID & "; Delete from SongBook where SongID = " & dupSongID & "; Delete from SongLinks where songID = " & dupSongID & "; Delete from SongChordLines where songID = " & dupSongID & "; Delete from SongTitles where SongID = " & dupSongID & ";"
                                            intUpdateResult = .ExecuteNonQuery

                                        End With
                                    Else
                                        intNewKey = CInt(songCmd.Parameters.Item("@Identity").Value)
                                        Me.errmessage = "Inserted song"
                                    End If
                                Else
                                    mbSuccess = False
                                    errmessage = "Song Failed - no song row written"
                                End If
                                ' Child writes follow in a fixed order: titles, images, chord
                                ' annotations, topics, authors, Bible references, libraries,
                                ' links. Each helper returns "" on success or an error text, and
                                ' checkCancellation after most steps can also clear mbSuccess, so
                                ' no later step runs.
                                If mbSuccess Then     'insert titles, images. annots etc
                                    errmessage = VistaDBConn.UpdateTitles(songCmd, intNewKey, ds)
                                    If errmessage <> "" Then
                                        mbSuccess = False
                                    End If
                                    If mbSuccess Then
                                        ' UpdateImages uses curMusicKey, which setparams filled
                                        ' for this song, so setparams must already have run.
                                        errmessage = VistaDBConn.UpdateImages(songCmd, intNewKey, ds, Me.curMusicKey, songCmd)
                                        If errmessage <> "" Then
                                            mbSuccess = False
                                        Else
                                            checkCancellation()
                                        End If
                                    End If
                                    ' Chord annotations are left out when mbPublisherSong is True.
                                    If mbSuccess And Not mbPublisherSong Then
                                        errmessage = VistaDBConn.UpdateChordAnnots(songCmd, intNewKey, ds)
                                        If errmessage <> "" Then
                                            mbSuccess = False
                                        Else
                                            checkCancellation()
                                        End If
                                    End If

                                    If mbSuccess Then
                                        errmessage = VistaDBConn.UpdateTopics(songCmd, intNewKey, ds)
                                        If errmessage <> "" Then
                                            mbSuccess = False
                                        Else
                                            checkCancellation()
                                        End If
                                    End If
                                    If mbSuccess Then
                                        errmessage = VistaDBConn.UpdateAuthors(songCmd, intNewKey, ds)
                                        If errmessage <> "" Then
                                            mbSuccess = False
                                        Else
                                            checkCancellation()
                                        End If
                                    End If
                                    If mbSuccess Then
                                        errmessage = VistaDBConn.UpdateBible(songCmd, intNewKey, ds)
                                        If errmessage <> "" Then
                                            mbSuccess = False
                                        Else
                                            checkCancellation()
                                        End If
                                    End If
                                    If mbSuccess Then
                                        errmessage = VistaDBConn.UpdateSongLibraries(songCmd, intNewKey, ds, impLibrary)
                                        ' UpdateSongLibraries returns "True" as a special success
                                        ' result; it sets mbLibUpdate and is cleared so that it is
                                        ' not taken as an error.
                                        If errmessage = "True" Then
                                            mbLibUpdate = True
                                            errmessage = ""
                                            checkCancellation()
                                        ElseIf errmessage <> "" Then
                                            mbSuccess = False
                                        Else
                                            checkCancellation()
                                        End If
                                    End If

                                    If mbSuccess Then
                                        ' missingIconGUIDs lists the icons downloadIcons could not
                                        ' add, so UpdateSongLinks receives them alongside the link
                                        ' rows.
                                        errmessage = VistaDBConn.UpdateSongLinks(songCmd, intNewKey, ds, Me.missingIconGUIDs)
                                        If errmessage <> "" Then
                                            mbSuccess = False
                                        Else
                                            checkCancellation()
                                        End If
                                    End If

                                End If
                            End If
                        Else
                            ' Reached when addAllparams or setparams failed; any errmessage from
                            ' setparams is replaced by this text.
                            mbSuccess = False
                            errmessage = "Cannot set parameters"
                        End If
                        ' Commit or rollback happens once here for the whole song, so a failure in
                        ' any child step also undoes the song row.
                        If Me.mbSuccess Then
                            songTrans.Commit()
                        Else
                            songTrans.Rollback()
                        End If
                    End With
                Catch ex As Exception
                    ' An exception anywhere after BeginTransaction rolls the song back, and
                    ' errmessage keeps the exception text.
                    mbSuccess = False
                    errmessage = "Song Failed - " & ex.Message
                    songTrans.Rollback()
                End Try
            Catch ex As Exception
                ' Reached when the connection or transaction could not be opened; mbSuccess is
                ' still False from the start of the method.
                errmessage = "Song Failed - " & ex.Message
            End Try
            conlocal.Close()
        End Using
        Return mbSuccess
    End Function

    ''' <summary>
    ''' On a pending cancel it sets errmessage and clears mbSuccess, so InsertSong skips its
    ''' remaining steps and rolls back. It also reports progress so the UI shows the stop.
    ''' </summary>
    Private Sub checkCancellation()
        If Me.BackgroundWorker1.CancellationPending = True Then
            Me.errmessage = "Import stopped"
            Me.BackgroundWorker1.ReportProgress(Me.intPerc)
            mbSuccess = False
        End If
    End Sub

    ''' <summary>
    ''' Loads strtext as RTF into the hidden box, lets AFmodule.checkColour adjust it and returns
    ''' the resulting RTF; text that the box rejects as RTF is returned unchanged.
    ''' </summary>
    Private Function getrtf(strtext As String) As String   'get rtf text from string without hotspots
        Try
            Me.rtbHidden.Rtf = strtext
            AFmodule.checkColour(rtbHidden)
        Catch ex As Exception
            Return strtext
        End Try
        Return rtbHidden.Rtf
    End Function

    ''' <summary>
    ''' Returns the plain text of an RTF string through the hidden box, or the input unchanged if it
    ''' cannot be loaded as RTF.
    ''' </summary>
    Private Function getText(strText As String) As String
        Try
            rtbHidden.Rtf = strText
        Catch
            Return strText
        End Try
        Return rtbHidden.Text
    End Function

    ''' <summary>
    ''' Fills every song parameter on commd from the source row, and supplies defaults for columns
    ''' that are missing or null so that rows from older layouts still load. Sets mbSuccess True
    ''' once all values are set; any exception sets it False with the message in errmessage, and
    ''' InsertSong then rolls back. Also sets curMusicKey for the later image write.
    ''' </summary>
    Private Sub setparams(ByVal commd As VistaDBCommand, dr As DataRow)       'used to set parameters on local insert/update of song
        Try
            With commd
                Dim thiscapo As Integer
                Dim thissimText As String
                ' The plain-text form of the song file chooses the default display and serves as
                ' the chord sheet when none is supplied; a null SongFile throws here and fails the
                ' song.
                thissimText = AFmodule.ConvertRtfToText(CStr(dr.Item("SongFile")))
                thiscapo = 0
                Dim ChordPage As Integer = 0
                Dim MusicPage As Integer = 0
                Dim BothPage As Integer = 0
                ' Newer rows carry the three page counts as columns; older rows pack them into
                ' ImgToPage, which is decoded below.
                If VistaDBConn.columnexists("ppsMusic", dr) Then
                    ChordPage = CInt(dr.Item("ppsChords"))
                    MusicPage = CInt(dr.Item("ppsMusic"))
                    BothPage = CInt(dr.Item("ppsBoth"))
                End If
                Dim imgtopage As Integer = CInt(dr.Item("ImgToPage"))
                ' Decoding runs when all three counts are 0. Example: 20305 is above 10000, so
                ' BothPage = 2 and 305 remains; 305 is above 100, so ChordPage = 3 and MusicPage =
                ' 5. At 100000 or more the leading 1 is dropped: 120305 gives 12 - 10 = 2 with the
                ' same 305 left. A remainder of 100 or less gives ChordPage 1, and exactly 10000
                ' has no BothPage part and gives ChordPage 100.
                If (ChordPage = 0) And (MusicPage = 0) And (BothPage = 0) Then
                    If imgtopage > 10000 Then
                        If imgtopage >= 100000 Then
                            BothPage = (imgtopage \ 10000) - 10
                            imgtopage -= (100000 + (10000 * BothPage))
                        Else
                            BothPage = imgtopage \ 10000
                            imgtopage -= (10000 * BothPage)
                        End If
                    Else
                        BothPage = 0
                    End If
                    If imgtopage > 100 Then
                        ChordPage = imgtopage \ 100
                        imgtopage -= 100 * ChordPage
                    Else
                        ChordPage = 1
                    End If
                    MusicPage = imgtopage
                End If
                .Parameters.Item("@Melody").Value = dr.Item("Melody")
                .Parameters.Item("@SongKey").Value = dr.Item("SongKey")
                .Parameters.Item("@Minor").Value = CBool(dr.Item("Minor"))
                .Parameters.Item("@UseImage").Value = CBool(dr.Item("UseImage"))
                .Parameters.Item("@SongFile").Value = AFmodule.ConverttoRtf(CStr(dr.Item("SongFile")))
                .Parameters.Item("@AudioPath").Value = dr.Item("AudioPath")
                .Parameters.Item("@Notes").Value = dr.Item("Notes")
                .Parameters.Item("@FSize").Value = dr.Item("FSize")
                ' When ImgToPage was decoded, @ImgToPage receives only the remainder, e.g. 5 for
                ' 20305, not the packed value.
                .Parameters.Item("@ImgToPage").Value = imgtopage
                .Parameters.Item("@DefaultTitle").Value = dr.Item("DefaultTitle")
                ' A missing tempo defaults to 120 and a missing measure to 4.
                If dr.IsNull("Tempo") Then
                    .Parameters.Item("@Tempo").Value = 120
                Else
                    .Parameters.Item("@Tempo").Value = dr.Item("Tempo")
                End If
                If dr.IsNull("Measure") Then
                    .Parameters.Item("@Measure").Value = 4
                Else
                    .Parameters.Item("@Measure").Value = dr.Item("Measure")
                End If

                .Parameters.Item("@FirstLine").Value = dr.Item("FirstLine")
                If VistaDBConn.columnexists("Author", dr) Then
                    If dr.IsNull("Author") = True Then
                        .Parameters.Item("@Author").Value = ""
                    Else
                        .Parameters.Item("@Author").Value = dr.Item("Author")
                    End If
                Else
                    .Parameters.Item("@Author").Value = ""
                End If
                If VistaDBConn.columnexists("Copyrightinfo", dr) Then

                    .Parameters.Item("@CopyrightInfo").Value = dr.Item("Copyrightinfo")
                Else
                    .Parameters.Item("@CopyrightInfo").Value = ""
                End If
                If dr.IsNull("LyricsFile") Then
                    .Parameters.Item("@LyricsFile").Value = ""
                Else
                    .Parameters.Item("@LyricsFile").Value = AFmodule.ConverttoRtf(CStr(dr.Item("LyricsFile")))
                End If

                .Parameters.Item("@keyFlat").Value = CBool(dr.Item("keyFlat"))
                .Parameters.Item("@SongType").Value = dr.Item("SongType")
                ' Display 1 is chosen when an image with music pages is used. Otherwise it is 0
                ' when the song has any non-blank plain text, and 1 as a fallback; e.g. UseImage
                ' False with lyrics present gives 0.
                If CBool(dr.Item("UseImage")) And (MusicPage > 0) Then
                    .Parameters.Item("@DefaultDisplay").Value = 1
                Else

                    If Trim(thissimText) <> "" Then    ' simple text can be shown
                        .Parameters.Item("@DefaultDisplay").Value = 0
                    Else      'nothing can be shown - set to image (default)
                        .Parameters.Item("@DefaultDisplay").Value = 1
                    End If
                End If
                .Parameters.Item("@CapoKey").Value = dr.Item("CapoKey")
                .Parameters.Item("@DisplayCapo").Value = CBool(dr.Item("DisplayCapo"))
                ' Topics, Bible reference and SBSong come from their own columns, or from
                ' SpareChar, SpareText and SpareBit when only those exist, or are empty or 0 when
                ' neither set is present.
                If VistaDBConn.columnexists("TopicList", dr) = True Then
                    If dr.IsNull("TopicList") = True Then
                        .Parameters.Item("@TopicList").Value = ""
                    Else
                        .Parameters.Item("@TopicList").Value = dr.Item("TopicList")
                    End If
                    If VistaDBConn.columnexists("Bibleref", dr) Then
                        If dr.IsNull("Bibleref") = True Then
                            .Parameters.Item("@Bibleref").Value = ""
                        Else
                            .Parameters.Item("@Bibleref").Value = dr.Item("Bibleref")
                        End If
                    Else
                        .Parameters.Item("@Bibleref").Value = ""
                    End If
                    .Parameters.Item("@SBSong").Value = CBool(dr.Item("SBSong"))
                ElseIf VistaDBConn.columnexists("SpareChar", dr) Then
                    If dr.IsNull("SpareChar") = True Then
                        .Parameters.Item("@TopicList").Value = ""
                    Else
                        .Parameters.Item("@TopicList").Value = dr.Item("SpareChar")
                    End If
                    If dr.IsNull("SpareText") = True Then
                        .Parameters.Item("@Bibleref").Value = ""
                    Else
                        .Parameters.Item("@Bibleref").Value = dr.Item("SpareText")
                    End If
                    .Parameters.Item("@SBSong").Value = CBool(dr.Item("SpareBit"))
                Else
                    .Parameters.Item("@TopicList").Value = ""
                    .Parameters.Item("@Bibleref").Value = ""
                    .Parameters.Item("@SBSong").Value = 0
                End If
                ' MaintDate falls back to SpareDate and then to CreateDate, so the stored value is
                ' only null when CreateDate is.
                If VistaDBConn.columnexists("MaintDate", dr) Then
                    If dr.IsNull("MaintDate") = True Then
                        .Parameters.Item("@MaintDate").Value = dr.Item("CreateDate")
                    Else
                        .Parameters.Item("@MaintDate").Value = dr.Item("MaintDate")
                    End If
                ElseIf VistaDBConn.columnexists("SpareDate", dr) Then
                    If dr.IsNull("SpareDate") = True Then
                        .Parameters.Item("@MaintDate").Value = dr.Item("CreateDate")
                    Else
                        .Parameters.Item("@MaintDate").Value = dr.Item("SpareDate")
                    End If
                Else
                    .Parameters.Item("@MaintDate").Value = dr.Item("CreateDate")
                End If
                ' Without a songGUID column, the GUID that DownloadSongs stored in thisSongGUID is
                ' used.
                If VistaDBConn.columnexists("songGUID", dr) Then
                    .Parameters.Item("@songGUID").Value = dr.Item("songGUID")
                Else
                    .Parameters.Item("@songGUID").Value = Me.thisSongGUID
                End If
                If VistaDBConn.columnexists("publisherID", dr) Then
                    .Parameters.Item("@publisherID").Value = dr.Item("publisherID")
                    .Parameters.Item("@PMboxID").Value = dr.Item("PMBoxID")
                Else
                    .Parameters.Item("@publisherID").Value = 0
                    .Parameters.Item("@PMboxID").Value = 0
                End If
                ' For fromvdb5 rows the newer columns are read with fallbacks for each column.
                ' Other rows derive the chord sheet and lyrics text from the RTF fields, take the
                ' user's language and use SongKey as the music key.
                If Me.fromvdb5 Then
                    If VistaDBConn.columnexists("ChordSheet", dr) Then
                        If dr.IsNull("ChordSheet") Then

                            .Parameters.Item("@ChordSheet").Value = thissimText
                        Else
                            .Parameters.Item("@ChordSheet").Value = dr.Item("ChordSheet")
                        End If
                    End If
                    If VistaDBConn.columnexists("LyricsText", dr) Then
                        If dr.IsNull("LyricsText") = True Then
                            .Parameters.Item("@LyricsText").Value = ConvertRtfToText(dr.Item("LyricsFile").ToString)
                        Else
                            .Parameters.Item("@LyricsText").Value = dr.Item("LyricsText")
                        End If
                    Else
                        .Parameters.Item("@LyricsText").Value = ""
                    End If
                    If VistaDBConn.columnexists("CCLINumber", dr) Then
                        If dr.IsNull("CCLINumber") = True Then
                            .Parameters.Item("@CCLINumber").Value = ""
                        Else
                            .Parameters.Item("@CCLINumber").Value = dr.Item("CCLINumber")
                        End If
                    Else
                        .Parameters.Item("@CCLINumber").Value = ""
                    End If
                    If dr.IsNull("Language") = True Then
                        .Parameters.Item("@Language").Value = CurrentUser.EuroInd
                    Else
                        .Parameters.Item("@Language").Value = dr.Item("Language")
                    End If
                    .Parameters.Item("@DisplayHorizontal").Value = CBool(dr.Item("DisplayHorizontal"))
                    If dr.IsNull("musicKey") Then
                        ' musicKey falls back to SongKey, and the chosen key is kept in
                        ' curMusicKey for UpdateImages.
                        Me.curMusicKey = CStr(dr.Item("SongKey"))
                    Else
                        Me.curMusicKey = CStr(dr.Item("musicKey"))
                    End If
                    .Parameters.Item("@musicKey").Value = curMusicKey
                Else
                    .Parameters.Item("@ChordSheet").Value = thissimText
                    .Parameters.Item("@LyricsText").Value = ConvertRtfToText(dr.Item("LyricsFile").ToString)
                    .Parameters.Item("@CCLINumber").Value = ""
                    .Parameters.Item("@Language").Value = CurrentUser.EuroInd
                    .Parameters.Item("@DisplayHorizontal").Value = 1
                    .Parameters.Item("@musicKey").Value = dr.Item("SongKey")
                    Me.curMusicKey = CStr(dr.Item("SongKey"))
                End If

                .Parameters.Item("@ppsBoth").Value = BothPage
                .Parameters.Item("@ppsChords").Value = ChordPage
                .Parameters.Item("@ppsMusic").Value = MusicPage
                ' songnumber, disableprint and disableupload default to empty or 0 when they are
                ' missing or null.
                If VistaDBConn.columnexists("songnumber", dr) Then
                    If dr.IsNull("songnumber") = True Then
                        .Parameters.Item("@songnumber").Value = ""
                    Else
                        .Parameters.Item("@songnumber").Value = dr.Item("songnumber")
                    End If
                Else
                    .Parameters.Item("@songnumber").Value = ""
                End If
                If VistaDBConn.columnexists("disableprint", dr) Then
                    If dr.IsNull("disableprint") Then
                        .Parameters.Item("@disableprint").Value = 0
                    Else
                        .Parameters.Item("@disableprint").Value = CBool(dr.Item("disableprint"))
                    End If
                Else
                    .Parameters.Item("@disableprint").Value = 0
                End If
                If VistaDBConn.columnexists("disableupload", dr) Then
                    If dr.IsNull("disableupload") Then
                        .Parameters.Item("@disableupload").Value = 0
                    Else
                        .Parameters.Item("@disableupload").Value = CBool(dr.Item("disableupload"))
                    End If
                Else
                    .Parameters.Item("@disableupload").Value = 0
                End If
            End With
            mbSuccess = True
        Catch ex As Exception
            mbSuccess = False
            errmessage = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Finds a local song with the given GUID, sets dupSongID to its SongID and returns its
    ''' MaintDate, or its CreateDate when MaintDate is null. With no match, or on a query error, it
    ''' returns Nothing (DateTime.MinValue) and dupSongID stays 0; DownloadSongs reads that value as
    ''' no duplicate. Only the first matching row is used.
    ''' </summary>
    Private Function DuplicateDate(ByVal strGUID As String) As DateTime
        Dim strDate As DateTime = Nothing
        dupSongID = 0
        Using vconn As New VistaDBConnection(dbConnections.curConString)
            ' Open sits outside the Try, so a connection failure propagates to the caller.
            vconn.Open()
            Try
                Dim gcmd As New VistaDBDataAdapter("Select songID, MaintDate, CreateDate from Songs where songGUID = @songGUID", vconn)
                gcmd.SelectCommand.Parameters.AddWithValue("@songGUID", strGUID)
                Dim dsgdate As New DataSet
                gcmd.Fill(dsgdate)
                If dsgdate.Tables(0).Rows.Count > 0 Then
                    Dim gdtr As DataRow = dsgdate.Tables(0).Rows(0)
                    If gdtr.IsNull("MaintDate") Then
                        strDate = CDate(gdtr.Item("CreateDate"))
                    Else
                        strDate = CDate(gdtr.Item("MaintDate"))
                    End If
                    dupSongID = CInt(gdtr("SongID"))
                End If
                gcmd.Dispose()
            Catch ex As Exception

            End Try
            vconn.Close()
        End Using
        Return strDate
    End Function

    ''' <summary>
    ''' Resets the per-run flags. When dsI's first table has rows, it sets mgr, drv and the counters
    ''' and starts the worker; with an empty table nothing starts. mgr must be set before
    ''' GoBackgroundWorker(True), which reads mgr.Count.
    ''' </summary>
    Private Sub StartImport()
        mbUploaded = False
        mbSongUpdated = False
        mbLibUpdate = False
        strMessage = ""  'memory saver
        If dsI.Tables(0).Rows.Count <> 0 Then
            Me.Cursor = Cursors.WaitCursor
            Try
                strThreadOp = "Download"
                mgr = dsI.Tables(0).Rows
                drvIndex = 0
                drvCount = mgr.Count
                GoBackgroundWorker(True)
                lblOperation.Text = ""
                pbProcess.Value = 0
                intPerc = 0
                dblPerc = 0
                drv = mgr.Item(drvIndex)
                mbCancelled = False
                ' drvCount is passed as the argument, but DoWork reads the fields set above
                ' instead.
                BackgroundWorker1.RunWorkerAsync(drvCount)
            Catch ex As Exception
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Imports the single row in drv on the worker thread. It checks for a local duplicate, fetches
    ''' the song's child tables, copies its image and annotation files and calls InsertSong, logging
    ''' each step through AddtoMessage.
    ''' </summary>
    Private Sub DownloadSongs()
        With Me
            Dim DefTitle As String = ""
            Dim thisGUID As String = ""
            Dim duplicateMessage As String = ""
            Dim dbdate As DateTime = Nothing
            strRTBmessage = ""
            ' A cancel seen here logs once and calls GoBackgroundWorker(False); DoWork's own check
            ' then ends the loop.
            If Me.BackgroundWorker1.CancellationPending = True Then
                .strRTBmessage = "Import cancelled"
                .AddtoMessage()
                .GoBackgroundWorker(False)
                Exit Sub
            End If
            .thisSongID = CInt(.drv.Item("SongID")) 'get song to download
            DefTitle = .drv("DefaultTitle").ToString
            ' The incoming song is dated by MaintDate, or by CreateDate when that is null, the
            ' same way DuplicateDate dates the local copy.
            dbdate = CDate(If(IsDBNull(.drv("MaintDate")), .drv("CreateDate"), .drv("MaintDate")))
            .dtCreateDate = CDate(.drv("CreateDate"))
            .strRTBmessage = "Checking for duplicates: " & DefTitle
            .AddtoMessage()
            .BackgroundWorker1.ReportProgress(.intPerc)
            .strsongreport = (.drvIndex + 1).ToString & " of " & .drvCount.ToString & ": " & DefTitle
            thisGUID = .drv.Item("songGUID").ToString
            duplicateMessage = ""

            Dim dupDate As DateTime = .DuplicateDate(thisGUID)
            .mbEdit = False                 'Assume this is a new song
            ' intOverwrite decides a duplicate: 0 skips it, 1 updates only when the incoming date
            ' is strictly later (equal dates are skipped), and 2 always updates. Any other value
            ' leaves mbEdit False with no message, so the row takes the insert path.
            If dupDate <> Nothing Then
                'Song exists. decide what to do
                Select Case intOverwrite
                    Case 0              'Do not download
                        duplicateMessage = "Duplicate song not imported: " & DefTitle
                    Case 1              'Overwrite old song if newer
                        If dbdate <= dupDate Then
                            duplicateMessage = "Duplicate song not newer, not imported: " & DefTitle
                        Else
                            .mbEdit = True
                        End If
                    Case 2              'Overwrite old song
                        .mbEdit = True
                End Select
            End If
            ' Rows with a SongID of 0 or below are not imported; the Else branch then logs only
            ' duplicateMessage.
            If duplicateMessage = "" And Me.thisSongID > 0 Then
                'Download song details
                If Me.mbEdit = True Then
                    .strRTBmessage = "Duplicate found, song will be updated"
                    .AddtoMessage()
                End If
                .strRTBmessage = "Importing: " & DefTitle
                .AddtoMessage()
                If Not Me.fromPMzip Then
                    .BackgroundWorker1.ReportProgress(.intPerc)
                End If
                .mbImgDownloaded = True
                .thisSongGUID = thisGUID
                Dim dsSong As DataSet
                Try
                    ' PM zip imports take their child tables from dsI; other imports read the
                    ' import database.
                    If Me.fromPMzip Then
                        dsSong = .getXMLImportds()
                    Else
                        dsSong = .getImportds()
                    End If
                Catch
                    .strRTBmessage = "Could not import " & DefTitle
                    .AddtoMessage()
                    ' These early exits skip the final ReportProgress, so their lines wait in
                    ' strMessage until the next report.
                    Exit Sub
                End Try
                If .BackgroundWorker1.CancellationPending = True Then
                    .strRTBmessage = "Cancelled ..."
                    .AddtoMessage()
                    Exit Sub
                End If
                Dim strSearchPath As String = ""
                Try
                    If dsSong.Tables.Contains("Images") Then
                        Dim totalcycles As Integer
                        totalcycles = dsSong.Tables("Images").Rows.Count
                        Dim currimage As Integer = 0
                        If dsSong.Tables("Images").Rows.Count > 0 Then
                            For Each imgdr As DataRow In dsSong.Tables("Images").Rows
                                currimage += 1
                                ' For a one-song import each image adds 100 \ count to the
                                ' progress, so 3 images give 33, 66 and 99; with several songs,
                                ' DoWork sets the progress instead.
                                If .mgr.Count = 1 Then
                                    .intPerc += 100 \ totalcycles
                                End If
                                If .BackgroundWorker1.CancellationPending = True Then
                                    .strRTBmessage = "Import stopped"
                                    .AddtoMessage()
                                    .mbImgDownloaded = False
                                    Exit For
                                End If
                                strSearchPath = CStr(imgdr.Item("ImgPath"))
                                Application.DoEvents()
                                If Me.fromPMzip Then
                                    ' Each image is copied from the source's Pics folder; a failed
                                    ' copy stops the loop and, through mbImgDownloaded, the whole
                                    ' song.
                                    .mbImgDownloaded = .DownloadFile(strSearchPath, Me.impXMLIO.backupFolder)
                                Else
                                    .mbImgDownloaded = .DownloadFile(strSearchPath, AFmodule.importcon.curDataPath)
                                End If
                                If Not .mbImgDownloaded Then Exit For
                                ' An image row may name an annotation file, which is copied from
                                ' the Annotations subfolder.
                                If VistaDBConn.columnexists("ImgAnnotation", imgdr) Then
                                    If imgdr.IsNull("ImgAnnotation") = False Then
                                        strSearchPath = CStr(imgdr.Item("ImgAnnotation"))
                                        If strSearchPath <> String.Empty Then
                                            If Me.fromPMzip Then
                                                .mbImgDownloaded = .DownloadFile("Annotations\" & strSearchPath, Me.impXMLIO.backupFolder)
                                            Else
                                                .mbImgDownloaded = .DownloadFile("Annotations\" & strSearchPath, AFmodule.importcon.curDataPath)
                                            End If
                                        End If
                                    End If
                                End If
                                If Not .mbImgDownloaded Then Exit For
                            Next
                        End If
                    End If
                Catch
                    ' Any exception here, such as a null ImgPath, marks the images as not
                    ' downloaded, so the song is skipped.
                    .strRTBmessage = "Error importing: Annotations\" & strSearchPath
                    .AddtoMessage()
                    .mbImgDownloaded = False
                End Try
                ' Chord annotation files are copied only when all images succeeded. Errors from
                ' this block are ignored, but a failed copy still leaves mbImgDownloaded False.
                If .mbImgDownloaded = True And dsSong.Tables.Contains("ChordAnnots") Then       'download chordannot images
                    Try
                        If dsSong.Tables("ChordAnnots").Rows.Count > 0 Then
                            strSearchPath = ""
                            For Each dr As DataRow In dsSong.Tables("ChordAnnots").Rows
                                strSearchPath = CStr(dr.Item("pageAnnotation"))
                                If Me.fromPMzip Then
                                    .mbImgDownloaded = .DownloadFile("Annotations\" & strSearchPath, Me.impXMLIO.backupFolder)
                                Else
                                    .mbImgDownloaded = .DownloadFile("Annotations\" & strSearchPath, AFmodule.importcon.curDataPath)
                                End If
                                If Not .mbImgDownloaded Then Exit For
                            Next
                        End If
                    Catch
                    End Try
                End If
                ' The song is written only when every file copy succeeded.
                If .mbImgDownloaded = True Then
                    Try
                        Me.missingIconGUIDs = ""
                        ' Icons are fetched only for fromvdb5 sources read from the import
                        ' database, the only case in which getImportds builds a SongLinks table.
                        If Me.fromvdb5 And Not Me.fromPMzip Then
                            If dsSong.Tables("SongLinks").Rows.Count > 0 Then
                                Me.missingIconGUIDs = downloadIcons(dsSong.Tables("SongLinks"))
                            End If
                        End If
                    Catch
                        'nothing
                    End Try
                    Try
                        If dsSong.Tables("Song").Rows.Count > 0 Then
                            Dim dr As DataRow = dsSong.Tables("Song").Rows(0)
                            If .InsertSong(dr, dsSong, mdlBox.gUserID) Then
                                If Me.mbEdit Then
                                    .strRTBmessage = "Song updated: " & dr("DefaultTitle")
                                    Try

                                        ' After an update, the entry keyed by the incoming SongID
                                        ' is removed from AFmodule.curSongs; a failed removal is
                                        ' ignored.
                                        AFmodule.curSongs.Remove(Me.thisSongID.ToString)
                                    Catch ex As Exception   'should never happen
                                    End Try

                                Else
                                    .strRTBmessage = "Song added: " & dr.Item("DefaultTitle")
                                End If
                                ' mbSongUpdated makes RunWorkerCompleted ask for a song list
                                ' refresh, and intCount feeds the final count.
                                .mbSongUpdated = True
                                .lastUpdateSong = CStr(dr.Item("DefaultTitle"))
                                Me.intCount += 1
                            Else
                                .strRTBmessage = .errmessage & ": " & dr.Item("DefaultTitle")
                            End If
                        Else
                            .strRTBmessage = "Could not import " & DefTitle
                        End If
                    Catch ex As Exception
                        .strRTBmessage = ex.Message
                    End Try
                    .AddtoMessage()
                    Application.DoEvents()
                End If
            Else
                .strRTBmessage = duplicateMessage
                .AddtoMessage()
            End If
            ' An empty line separates songs in the log, and the report hands the buffered lines to
            ' the UI thread.
            .strRTBmessage = ""
            .AddtoMessage()
            .BackgroundWorker1.ReportProgress(.intPerc)
        End With
    End Sub

    ''' <summary>
    ''' Appends strRTBmessage to the shared buffer, with a line break first when the buffer is not
    ''' empty; callers set strRTBmessage just before calling.
    ''' </summary>
    Private Sub AddtoMessage()
        ' The worker adds lines while ProgressChanged takes them on the UI thread.
        SyncLock msgLock
            If Me.strMessage = "" Then
                strMessage = strRTBmessage
            Else
                strMessage &= vbNewLine & strRTBmessage
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Copies one file from strimpPath\Pics\strPath to picFolder\strPath and creates any subfolder
    ''' named in strPath. strPath must resolve inside both folders, so paths whose .. segments lead
    ''' out of them are refused. An existing destination file is kept and logged, and that still
    ''' counts as success. Any error is logged and returns False with mbImgDownloaded cleared.
    ''' </summary>
    Private Function DownloadFile(ByVal strPath As String, ByVal strimpPath As String) As Boolean
        Try
            If Not isInsideFolder(picFolder, strPath) OrElse Not isInsideFolder(strimpPath & "\Pics", strPath) Then
                Throw New System.IO.IOException(strPath & " - invalid image path")
            End If
            Dim strfileName As String = System.IO.Path.GetFileName(strPath)
            ' For "Annotations\a.png" the file name is "a.png", so the folder part "Annotations\"
            ' is created under picFolder if it is missing.
            If strfileName <> strPath Then
                'possible annotation or image directory
                If My.Computer.FileSystem.DirectoryExists(picFolder & "\" & Mid(strPath, 1, strPath.Length - strfileName.Length)) = False Then
                    My.Computer.FileSystem.CreateDirectory(picFolder & "\" & Mid(strPath, 1, strPath.Length - strfileName.Length))
                End If
            End If
            If My.Computer.FileSystem.FileExists(picFolder & "\" & strPath) = False Then
                My.Computer.FileSystem.CopyFile(strimpPath & "\Pics\" & strPath, picFolder & "\" & strPath)
            Else
                strRTBmessage = strPath & " - duplicate image not replaced"
                AddtoMessage()
            End If
            Return True
        Catch ex As Exception
            strRTBmessage = ex.Message
            AddtoMessage()
            mbImgDownloaded = False
            Application.DoEvents()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Resolves both paths with GetFullPath, which folds .. segments, then checks
    ''' case-insensitively that the target begins with the base plus a trailing separator. E.g. base
    ''' Pics with "..\x.png" resolves outside Pics and returns False, and the trailing separator
    ''' keeps a sibling folder such as Pics2 from matching Pics.
    ''' </summary>
    Private Function isInsideFolder(ByVal strBase As String, ByVal strRelative As String) As Boolean
        Dim baseFull As String = System.IO.Path.GetFullPath(strBase & "\")
        Dim targetFull As String = System.IO.Path.GetFullPath(strBase & "\" & strRelative)
        Return targetFull.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase)
    End Function

    'save the rich text to a selected rtf file

    Private Sub savertftoFile(ByVal rtf As RichTextBox)
        ' An empty log shows a message and saves nothing. RichTextBoxStreamType.PlainText writes
        ' the text without RTF formatting.
        If rtf.Text = "" Then
            MessageBox.Show("Nothing to save!", "No text to save")
            Exit Sub
        End If
        Dim saveFileDialog1 As New SaveFileDialog
        With saveFileDialog1
            .DefaultExt = "*.rtf"
            .Filter = "RTF file|*.rtf"
            If .ShowDialog = Windows.Forms.DialogResult.OK And .FileName.Length > 0 Then
                rtf.SaveFile(.FileName, RichTextBoxStreamType.PlainText)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Enabled only while no import is running; GoBackgroundWorker toggles it.
    ''' </summary>
    Private Sub btnSavePMlog_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSavePMlog.Click
        savertftoFile(rtbPM4)
    End Sub

    ''' <summary>
    ''' Inserts strText at the selection, with a line break first when the box has text, then moves
    ''' the caret to the end and scrolls. The next call therefore appends, and the newest line stays
    ''' in view.
    ''' </summary>
    Private Sub updateRTFbox(ByVal rtf As RichTextBox, ByVal strText As String)
        With rtf
            If .TextLength > 0 Then
                .SelectedText = vbNewLine & strText
            Else
                .SelectedText = strText
            End If
            .SelectionLength = 0
            .SelectionStart = .TextLength
            .ScrollToCaret()
        End With
    End Sub

    ''' <summary>
    ''' Opens strurl with the shell and shows a localized error message when that fails.
    ''' </summary>
    Private Sub goLink(ByVal strurl As String)
        Try
            Process.Start(strurl)
        Catch ex As Exception
            ShowMessageBox(LanguageStrings.getLangWebMsg("Cannot open web page. Make sure you are connected to the internet.") & vbCr & LanguageStrings.getLangMessage("Error: ") & ex.Message, LanguageStrings.getLangWebMsg("Cannot open web page"), "OK", "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the import once the form is visible, clearing lastUpdateSong first.
    ''' </summary>
    Private Sub PMboxIntegration_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        lastUpdateSong = ""
        loggedIn()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread: calls the operation named by strThreadOp once per row, then
    ''' updates the progress and moves drv to the next row. A pending cancel ends the loop with
    ''' e.Cancel set.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
        Dim i As Integer

        For i = 0 To drvCount - 1
            If Me.BackgroundWorker1.CancellationPending = True Then
                e.Cancel = True
                Exit Sub
            Else
                Dim procval As String = Me.strThreadOp
                Select Case procval
                    Case "Download"
                        Me.DownloadSongs()
                End Select
                ' Only multi-song imports advance progress here: 100 / drvCount is added as a
                ' Double and rounded, so 3 songs give 33, 67 and 100. The cap keeps intPerc at or
                ' below 100.
                If Me.drvCount > 1 Then
                    Me.dblPerc += 100 / Me.drvCount
                    Me.intPerc = CInt(Me.dblPerc)
                End If
                If Me.intPerc > 100 Then Me.intPerc = 100

                Me.drvIndex += 1
                ' The bound check stops drv from being read past the last row after the final
                ' song.
                If Me.drvIndex < Me.drvCount Then
                    Me.drv = mgr.Item(drvIndex)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Runs on the UI thread for each ReportProgress. It moves the buffered log lines into rtbPM4
    ''' and clears the buffer under the lock that AddtoMessage uses, then updates the bar and
    ''' labels. lblOperation shows the last strRTBmessage, which is often empty because
    ''' DownloadSongs ends each song by logging an empty line.
    ''' </summary>
    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, _
        ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        SyncLock msgLock
            updateRTFbox(rtbPM4, strMessage)
            strMessage = ""
        End SyncLock
        pbProcess.Value = e.ProgressPercentage

        If Me.BackgroundWorker1.CancellationPending = True Then
            lblOperation.Text = strRTBmessage & vbNewLine & vbNewLine & "Cancellation pending .. please wait"
        Else
            lblOperation.Text = strRTBmessage
        End If
        lblimpdetail.Text = strsongreport
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread when DoWork ends. It flags the song list for refresh when any song was
    ''' written, restores the controls and shows the import count. It then reports a stop, an error
    ''' from DoWork or completion, checked in that order.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, _
        ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
        Handles BackgroundWorker1.RunWorkerCompleted
        Try

            If Me.mbSongUpdated Then
                mdlBox.gRefreshSongs = True     'refresh music box if updated
                Me.mbSongUpdated = False
            End If
        Catch ex As Exception
        End Try
        lblOperation.Text = ""
        pbProcess.Value = 0
        Me.GoBackgroundWorker(False)
        Me.Cursor = Cursors.Default
        lblimpdetail.Text = intCount.ToString & " songs imported"
        ' mbCancelled is checked first, so a run stopped by the user reports the stop even if
        ' DoWork also raised an error.
        If Me.mbCancelled Then
            lblOperation.Text = LanguageStrings.getLangMessage("Import was stopped")
            ShowMessageBox(LanguageStrings.getLangMessage("Import was stopped"), LanguageStrings.getLangMessage("Import was stopped"), "OK", "")
        ElseIf e.Error IsNot Nothing Then
            lblOperation.Text = e.Error.Message
            ShowMessageBox(e.Error.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
        Else
            mbCancelled = False
            Me.strMessage = ""
            lblOperation.Text = LanguageStrings.getLangBox("Import completed")
        End If
        btnCancel.Visible = False
        btnClose.Visible = True
        pbProcess.Visible = False
        lblWait.Visible = False
    End Sub

    ''' <summary>
    ''' True shows the progress bar, shows Cancel only when more than one song is queued, disables
    ''' saving the log and sets mbUpdating so the form cannot be closed. False only re-enables
    ''' saving and clears mbUpdating, and RunWorkerCompleted hides the bar and Cancel. The True
    ''' branch reads mgr.Count, so mgr must be set first.
    ''' </summary>
    Private Sub GoBackgroundWorker(ByVal bVal As Boolean)  'background worker has gone one way or another
        If bVal = True Then
            Me.pbProcess.Visible = bVal
            btnCancel.Visible = True
        End If
        btnSavePMlog.Enabled = Not bVal
        If bVal Then
            If Me.mgr.Count = 1 Then
                btnCancel.Visible = False
            Else
                btnCancel.Visible = True
            End If
        End If
        mbUpdating = bVal
    End Sub

    ''' <summary>
    ''' Cancellation is cooperative. DoWork checks it before each song, DownloadSongs at its start
    ''' and around the file copies, and InsertSong between child writes, so the current song can
    ''' still finish or roll back.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        mbCancelled = True
        BackgroundWorker1.CancelAsync()
    End Sub


    ''' <summary>
    ''' Copies the rows of dsI's table strTableName whose SongID equals thisSongID into a new table
    ''' of the same name in ds. A table absent from dsI is left out of ds and any error is ignored,
    ''' so the result may lack tables.
    ''' </summary>
    Private Sub fillTable(ds As DataSet, strTableName As String)
        Try
            If dsI.Tables.Contains(strTableName) Then
                Dim dv As New DataView(dsI.Tables(strTableName), "SongID = " & Me.thisSongID, "SongID", Data.DataViewRowState.CurrentRows)
                Dim dt As New DataTable
                dt = dv.ToTable
                dt.TableName = strTableName
                ds.Tables.Add(dt)
            End If
        Catch ex As Exception
            'ignore
        End Try
    End Sub

    ''' <summary>
    ''' Builds one song's data set from dsI for PM zip imports, using the table names that
    ''' getImportds uses; no SongLinks table is built on this path.
    ''' </summary>
    Private Function getXMLImportds() As DataSet
        Dim ds As New DataSet
        Try
            With Me.dsI

                fillTable(ds, "Song")
                fillTable(ds, "Titles")
                fillTable(ds, "Images")
                fillTable(ds, "ChordAnnots")
                fillTable(ds, "Topics")
                fillTable(ds, "Authors")
                fillTable(ds, "BibleRefs")
                fillTable(ds, "SongLibraries")

            End With
        Catch ex As Exception

        End Try
        Return ds

    End Function
    ''' <summary>
    ''' Reads one song and its child rows from the import database by thisSongID into tables named
    ''' Song, Titles, Images, ChordAnnots, Topics, Authors, BibleRefs, SongLibraries and, for
    ''' fromvdb5 sources, SongLinks. Any unexpected failure ends the reads and returns the tables
    ''' filled so far.
    ''' </summary>
    Private Function getImportds() As DataSet
        Dim ds As New DataSet
        Try
            Using thiscon As New VistaDBConnection(AFmodule.importcon.curConString)
                thiscon.Open()
                Dim da As New VistaDBDataAdapter
                Dim sqlSel As New VistaDBCommand
                With sqlSel
                    .Connection = thiscon
                    .CommandType = Data.CommandType.Text
                    .CommandText = "Select * from Songs where songid = " & thisSongID
                    da.SelectCommand = sqlSel
                    da.Fill(ds, "Song")

                    .CommandText = "Select * from SongTitles where songid = " & thisSongID
                    da.SelectCommand = sqlSel
                    da.Fill(ds, "Titles")
                    Try     'adds part name which does not exist in 5.0 db
                        .CommandText = "Select SongImages.*, PartsTable.Partname as PartName from SongImages inner join PartsTable on Songimages.PartID = PartsTable.PartID" & _
                                        " where songid = " & thisSongID & " order by Posn"
                        da.SelectCommand = sqlSel
                        da.Fill(ds, "Images")
                    Catch
                        ' Fallback without the PartName column, used when the image query joined
                        ' to PartsTable fails.
                        .CommandText = "Select SongImages.* from SongImages where songid = " & thisSongID & " order by Posn"
                        da.SelectCommand = sqlSel
                        da.Fill(ds, "Images")
                    End Try
                    Try
                        ' A failed chord-annotation read is ignored and leaves no ChordAnnots
                        ' table, which DownloadSongs checks for.
                        .CommandText = "Select * from SongChordAnnots where songid = " & thisSongID
                        da.SelectCommand = sqlSel
                        da.Fill(ds, "ChordAnnots")
                    Catch
                    End Try


                    .CommandText = "Select Topics.Topic " & _
                                "from Topics inner join TopicLink on Topics.TopicID = TopicLink.TopicID and TopicLink.songid = " & thisSongID
                    da.SelectCommand = sqlSel
                    da.Fill(ds, "Topics")
                    .CommandText = "Select Author.Surname, Author.Forename " & _
                            "from Author inner join AuthorLink on Author.AuthorID = Authorlink.AuthorID and AuthorLink.songid = " & thisSongID
                    da.SelectCommand = sqlSel
                    da.Fill(ds, "Authors")
                    .CommandText = "Select * from BibleLink where songid = " & thisSongID
                    da.SelectCommand = sqlSel
                    da.Fill(ds, "BibleRefs")

                    .CommandText = "Select * from Songbook where songid = " & thisSongID
                    da.SelectCommand = sqlSel
                    da.Fill(ds, "SongLibraries")
                    If Me.fromvdb5 Then
                        ' Links carry the icon's GUID rather than its ID, so downloadIcons can
                        ' match the icons against the local LinkIcons table.
                        .CommandText = "Select SongLinks.LinkName, SongLinks.LinkURL, SongLinks.CanEdit, linkIcons.iconGUID " & _
                                    "from SongLinks inner join LinkIcons " & _
                                    "on SongLinks.IconID = LinkIcons.IconID where songid = " & thisSongID
                        da.SelectCommand = sqlSel
                        da.Fill(ds, "SongLinks")
                    End If
                End With
                thiscon.Close()
            End Using
        Catch
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Sets DialogResult to Cancel and closes the form.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
