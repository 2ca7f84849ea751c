' Writes a downloaded song into the local VistaDB database in one transaction. The song arrives as
' a DataRow, and its child data as tables in a DataSet. InsertSong either updates the song whose
' ID is in dupSongID or adds a new one, relying on setparams to fill the stored-procedure
' parameters from the row. It then runs a fixed chain of VistaDBConn helpers for titles, images,
' chord annotations, topics, authors, Bible links, libraries and links, and commits only if every
' step succeeds. The methods share form fields: mbSuccess and errmessage carry the outcome between
' methods, DuplicateDate sets dupSongID, and setparams sets curMusicKey for UpdateImages.
' checkCancellation lets the BackgroundWorker stop the chain between steps, and UpdatePLDetails
' copies playlist rows against local songs matched by GUID.
Imports MibeVel.XmlPMBox
Imports System.ComponentModel
Imports VistaDB
Imports VistaDB.Provider
Imports VistaDB.DDA

Partial Public Class PMBoxIntegrationAF
    Inherits System.Windows.Forms.Form

    Private Function InsertSong(ByVal dr As DataRow, ByVal ds As DataSet, ByVal intUserID As Integer) As Boolean

        Dim irows, newID As Integer
        Dim mycommand As VistaDBCommand
        Dim mytransaction As VistaDBTransaction

        ' Reset here so that a failure to open the connection, which the outer Catch handles,
        ' still returns False.
        mbSuccess = False
        newID = 0
        Using myconnection As New VistaDBConnection(AFmodule.dbConnections.curConString)
            Try
                myconnection.Open()
                mycommand = myconnection.CreateCommand

                ' One transaction covers the song row, the deletion of the old child rows and all
                ' child inserts, so a failure at any point can be undone by a single Rollback.
                mytransaction = myconnection.BeginTransaction
                Try
                    If mbEdit Then
                        mycommand.CommandText = "UpdateSong"
                        mycommand.CommandType = CommandType.StoredProcedure
                        mycommand.Transaction = mytransaction
                        With mycommand
                            .Parameters.Clear()
                            ' @SongID is added ahead of the shared parameter set so the update can
                            ' target the existing row; its value is assigned only after
                            ' addAllparams reports success.
                            .Parameters.Add("@SongID", 10)
                            ' The result of addAllparams decides whether setparams runs; when it
                            ' is False its ErrorMessage is shown and the later mbSuccess check
                            ' sends the song to the rollback branch.
                            mbSuccess = AFmodule.dbConnections.addAllparams(mycommand)
                            If mbSuccess Then
                                .Parameters("@SongID").Value = dupSongID
                                setparams(mycommand, dr)
                                ' An exception from the update is treated the same as zero rows
                                ' affected, so the retry below runs instead of the exception
                                ' reaching the rollback handler.
                                Try
                                    irows = .ExecuteNonQuery
                                Catch ex As Exception
                                    irows = 0
                                End Try

                                If irows = 0 Then
                                    ' When the update changed no rows or threw, the SQL from
                                    ' setUpdateSongSP is run on the same connection and UpdateSong
                                    ' is executed once more; if this throws, the inner Catch rolls
                                    ' back.
                                    Dim mycommand2 As New VistaDBCommand(AFmodule.dbConnections.setUpdateSongSP, myconnection)
                                    mycommand2.ExecuteNonQuery()
                                    irows = .ExecuteNonQuery
                                End If
                            Else
                                AFmodule.gMsgResult = AFmodule.ShowMessageBox(AFmodule.dbConnections.ErrorMessage, LanguageStrings.getLangMessage("Error"), "OK", "")
                            End If
                        End With
                    Else
                        mycommand.CommandText = "AddSong"
                        mycommand.CommandType = CommandType.StoredProcedure
                        mycommand.Transaction = mytransaction
                        With mycommand
                            .Parameters.Clear()

                            ' For a new song, @CreateDate and @Identity are added after the shared
                            ' set. @CreateDate gets the row value even if addAllparams failed, and
                            ' @Identity is marked as output only on success.
                            mbSuccess = AFmodule.dbConnections.addAllparams(mycommand)
                            .Parameters.Add("@CreateDate", VistaDBType.DateTime)
                            .Parameters("@CreateDate").Value = dr("CreateDate")
                            .Parameters.Add("@Identity", 10)
                            If mbSuccess Then
                                .Parameters("@Identity").Direction = ParameterDirection.Output
                                setparams(mycommand, dr)
                            Else
                                AFmodule.gMsgResult = AFmodule.ShowMessageBox(AFmodule.dbConnections.ErrorMessage, LanguageStrings.getLangMessage("Error"), "OK", "")
                            End If
                        End With
                    End If

                    ' Checked after the parameters are filled but before the add runs; a pending
                    ' cancel clears mbSuccess so nothing more is written and the transaction is
                    ' rolled back.
                    checkCancellation()
                    If mbSuccess Then
                        If Not mbEdit Then
                            ' Only the add runs here, because the update already executed above
                            ' and irows holds its count.
                            irows = mycommand.ExecuteNonQuery
                        End If

                        ' Exactly one affected row is required: an update matching none (irows 0)
                        ' or two (irows 2) fails the whole song.
                        If irows = 1 Then
                            If mbEdit Then
                                newID = dupSongID
                                errmessage = "Updated song"

                                ' In edit mode every child row of the old song is deleted in one
                                ' batch inside the transaction, so the helpers below can re-insert
                                ' them from the DataSet without duplicates. dupSongID is an
                                ' Integer, so only digits are concatenated into the SQL. The row
                                ' count from this batch overwrites irows and is not checked
                                ' afterwards.
                                Dim strDel As String = "Delete from AuthorLink where SongID = " & dupSongID & "; Delete from BibleLink where SongID = " & dupSongID & "; Delete from TopicLink where SongID = " & dupSongID & "; Delete from SongImages where SongID = " & dupSongID & "; Delete from SongChordAnnots where SongID = " & dupSongID & "; Delete from SongBook where SongID = " & dupSongID & "; " &
                                    "Delete from SongLinks where songID = " & dupSongID & "; Delete from SongChordLines where songID = " & dupSongID & "; Delete from SongTitles where SongID = " & dupSongID & ";"
                                Dim myc As New VistaDBCommand
                                With myc
                                    .Connection = myconnection
                                    .CommandType = CommandType.Text
                                    .Transaction = mytransaction
                                    .CommandText = strDel
                                    irows = .ExecuteNonQuery
                                End With
                            Else
                                ' The output value becomes the SongID used as the key for every
                                ' child table below.
                                newID = mycommand.Parameters("@Identity").Value
                                errmessage = "Inserted song"
                            End If
                        Else
                            mbSuccess = False
                            errmessage = "Song Failed - no song row written"
                        End If

                        If mbSuccess Then
                            ' now go on and add the Titles

                            errmessage = VistaDBConn.UpdateTitles(mycommand, newID, ds)
                            If errmessage <> "" Then
                                mbSuccess = False
                            End If

                            If mbSuccess Then
                                ' curMusicKey was set by setparams, so setparams must run before
                                ' this call; mycommand is passed as both the first and the last
                                ' argument.
                                errmessage = VistaDBConn.UpdateImages(mycommand, newID, ds, curMusicKey, mycommand)
                                If errmessage <> "" Then
                                    mbSuccess = False
                                Else
                                    checkCancellation()
                                End If
                            End If

                            ' Chord annotations are skipped for publisher songs, which setparams
                            ' also marks by storing thisSongID as the PMBoxID.
                            If mbSuccess AndAlso Not mbPublisherSong Then
                                errmessage = VistaDBConn.UpdateChordAnnots(mycommand, newID, ds)
                                If errmessage <> "" Then
                                    mbSuccess = False
                                Else
                                    checkCancellation()
                                End If
                            End If

                            If mbSuccess Then
                                errmessage = VistaDBConn.UpdateTopics(mycommand, newID, ds)
                                If errmessage <> "" Then
                                    mbSuccess = False
                                Else
                                    checkCancellation()
                                End If
                            End If

                            If mbSuccess Then
                                errmessage = VistaDBConn.UpdateAuthors(mycommand, newID, ds)
                                If errmessage <> "" Then
                                    mbSuccess = False
                                Else
                                    checkCancellation()
                                End If
                            End If

                            If mbSuccess Then
                                errmessage = VistaDBConn.UpdateBible(mycommand, newID, ds)
                                If errmessage <> "" Then
                                    mbSuccess = False
                                Else
                                    checkCancellation()
                                End If
                            End If

                            If mbSuccess Then
                                ' UpdateSongLibraries returns "True" to signal a library change
                                ' rather than an error. That value sets mbLibUpdate and is cleared
                                ' to mean success, while any other non-empty text fails the song.
                                errmessage = VistaDBConn.UpdateSongLibraries(mycommand, newID, ds, "")
                                If errmessage = "True" Then
                                    mbLibUpdate = True
                                    errmessage = ""
                                ElseIf errmessage <> "" Then
                                    mbSuccess = False
                                End If
                                ' This check runs even after a failure here; it can only replace
                                ' errmessage with the stop message and leave mbSuccess False.
                                checkCancellation()
                            End If

                            If mbSuccess Then
                                errmessage = VistaDBConn.UpdateSongLinks(mycommand, newID, ds, missingIconGUIDs)
                                If errmessage <> "" Then
                                    mbSuccess = False
                                Else
                                    checkCancellation()
                                End If

                            End If

                        End If
                    Else
                        mbSuccess = False
                        ' When a cancel caused the failure, the stop message set by
                        ' checkCancellation is kept instead of being overwritten.
                        If Not BackgroundWorker1.CancellationPending Then errmessage = "Cannot set parameters"
                    End If

                    ' Nothing written for this song becomes permanent unless every step above left
                    ' mbSuccess True.
                    If mbSuccess Then
                        mytransaction.Commit()
                    Else
                        mytransaction.Rollback()
                    End If

                Catch ex As Exception
                    ' Any exception inside the transaction, including one from the retried update
                    ' or a helper, ends here and the whole song is rolled back.
                    mbSuccess = False
                    errmessage = "Song Failed - " & ex.Message
                    mytransaction.Rollback()
                End Try
            Catch ex As Exception
                ' Catches failures in Open, CreateCommand or BeginTransaction before any
                ' transaction exists, as well as an exception thrown by the inner Rollback.
                mbSuccess = False
                errmessage = "Song Failed - " & ex.Message
            End Try

            myconnection.Close()
            ' Returned inside the Using block, so the connection is disposed whether the song
            ' succeeded or failed.
            Return mbSuccess
        End Using
    End Function

    ''' <summary>
    ''' Polled between write steps. When BackgroundWorker cancellation is pending, it sets the
    ''' localized stop message, reports the current intPerc progress and clears mbSuccess. It does
    ''' not throw, so callers must test mbSuccess to stop.
    ''' </summary>
    Private Sub checkCancellation()

        If BackgroundWorker1.CancellationPending Then  '  if this flag is set cancel the thread
            errmessage = LanguageStrings.getLangMessage("Download stopped")
            BackgroundWorker1.ReportProgress(intPerc)
            mbSuccess = False
        End If
    End Sub

    ''' <summary>
    ''' Inserts one PlaylistDetails row for playlist intID for each row of the PLDetails table,
    ''' copying song data from the local Songs row with the same songGUID. When a GUID matches no
    ''' local song, nothing is inserted and the title is appended to strPLSongs, which gets a
    ''' heading line on the first miss. Any exception sets mbSuccess False and puts the command text
    ''' and exception message into errmessage.
    ''' </summary>
    Private Sub UpdatePLDetails(ByVal cmd As VistaDBCommand, ByVal intID As Integer, ByVal ds As DataSet)
        Dim strSQL, strSQL1 As String
        strSQL = ""
        strSQL1 = ""
        ' strPLSongs is reset on each call, so it lists only the songs missing from this playlist.
        strPLSongs = ""
        With cmd
            Try
                .Parameters.Clear()
                .CommandType = CommandType.Text

                ' INSERT ... SELECT inserts one row per Songs row with the GUID, so the count is
                ' zero when the song is absent locally. FSize is fixed at 12, Background,
                ' PowerPointPath, TopicList and Bibleref are empty, and SBSong is 0. Here keyFlat
                ' comes from the Songs row.
                strSQL = "INSERT INTO PlaylistDetails(PLID, SongID, SongKey, UseImage, Notes, FSize, ImgtoPage, CreateDate, LyricsFile, DefaultDisplay, SongType, Background, posn, PowerPointPath, SongFile, " &
                    "keyFlat, Title, TransVal, CapoKey, DisplayCapo, TopicList, Bibleref, SBSong, MaintDate, songGUID, publisherID, PMboxID) SELECT @PLID, Songs.SongID, @SongKey, @UseImage, @Notes, 12, @ImgtoPage, @CreateDate, Songs.LyricsFile, @DefaultDisplay, " &
                    "Songs.SongType, '', @posn, '', Songs.SongFile, Songs.keyFlat, @Title, @TransVal, @CapoKey, @DisplayCapo, '', '', 0, @MaintDate, @songGUID, Songs.publisherID, Songs.PMboxID From Songs where songGUID = @songGUID"

                ' Identical except that keyFlat is taken from the playlist row through @keyFlat.
                strSQL1 = "INSERT INTO PlaylistDetails(PLID, SongID, SongKey, UseImage, Notes, FSize, ImgtoPage, CreateDate, LyricsFile, DefaultDisplay, SongType, Background, posn, PowerPointPath, SongFile, " &
                    "keyFlat, Title, TransVal, CapoKey, DisplayCapo, TopicList, Bibleref, SBSong, MaintDate, songGUID, publisherID, PMboxID) SELECT @PLID, Songs.SongID, @SongKey, @UseImage, @Notes, 12, @ImgtoPage, @CreateDate, Songs.LyricsFile, @DefaultDisplay, " &
                    "Songs.SongType, '', @posn, '', Songs.SongFile, @keyFlat, @Title, @TransVal, @CapoKey, @DisplayCapo, '', '', 0, @MaintDate, @songGUID, Songs.publisherID, Songs.PMboxID From Songs where songGUID = @songGUID"

                With cmd
                    ' The parameters are added once and their values are replaced for each row.
                    ' @keyFlat is added in every case, but only strSQL1 uses it.
                    .Parameters.Add("@PLID", 1)
                    .Parameters("@PLID").Value = intID
                    .Parameters.Add("@SongKey", VistaDBType.String)
                    .Parameters.Add("@UseImage", VistaDBType.Bit)
                    .Parameters.Add("@Notes", VistaDBType.String)
                    .Parameters.Add("@ImgToPage", VistaDBType.Int)
                    .Parameters.Add("@DefaultDisplay", VistaDBType.Int)
                    .Parameters.Add("@Posn", VistaDBType.Int)
                    .Parameters.Add("@Title", VistaDBType.String)
                    .Parameters.Add("@TransVal", VistaDBType.Int)
                    .Parameters.Add("@CapoKey", VistaDBType.String)
                    .Parameters.Add("@DisplayCapo", VistaDBType.Bit)
                    .Parameters.Add("@songGUID", VistaDBType.String)
                    .Parameters.Add("@CreateDate", VistaDBType.DateTime)
                    .Parameters.Add("@MaintDate", VistaDBType.DateTime)
                    .Parameters.Add("@keyFlat", VistaDBType.Bit)

                End With

                For Each PLrow As DataRow In ds.Tables("PLDetails").Rows
                    .Parameters("@SongKey").Value = PLrow("SongKey")
                    ' CInt and CDate throw on a DBNull value, which ends the loop in the Catch
                    ' with the rows before it already inserted.
                    .Parameters("@UseImage").Value = CInt(PLrow("UseImage"))
                    .Parameters("@Notes").Value = PLrow("Notes")
                    .Parameters("@ImgToPage").Value = CInt(PLrow("ImgToPage"))
                    .Parameters("@DefaultDisplay").Value = CInt(PLrow("defaultDisplay"))
                    .Parameters("@Posn").Value = CInt(PLrow("posn"))
                    .Parameters("@Title").Value = PLrow("Title")
                    .Parameters("@TransVal").Value = CInt(PLrow("TransVal"))
                    .Parameters("@CapoKey").Value = PLrow("CapoKey")
                    .Parameters("@DisplayCapo").Value = CInt(PLrow("DisplayCapo"))
                    .Parameters("@songGUID").Value = PLrow("songGuid")
                    .Parameters("@CreateDate").Value = CDate(PLrow("CreateDate"))
                    .Parameters("@MaintDate").Value = CDate(PLrow("MaintDate"))

                    Dim bkeyFlat As Boolean = False
                    Try
                        ' When the keyFlat column is absent or null in PLDetails, bkeyFlat stays
                        ' False and the song's own keyFlat is used; the Try keeps a lookup failure
                        ' from stopping the loop.
                        If ds.Tables("PLDetails").Columns.Contains("keyFlat") AndAlso Not PLrow.IsNull("keyFlat") Then bkeyFlat = True
                    Catch ex As Exception
                    End Try

                    If bkeyFlat Then
                        .Parameters("@keyFlat").Value = CInt(PLrow("keyFlat"))
                        .CommandText = strSQL1
                    Else
                        .Parameters("@keyFlat").Value = 0
                        .CommandText = strSQL
                    End If
                    ' Zero inserted rows means no local song has this GUID.
                    If .ExecuteNonQuery() = 0 Then
                        If strPLSongs = "" Then strPLSongs = vbCrLf & "The following songs were not found on this computer and were not included in the playlist:" & vbCrLf
                        strPLSongs &= vbCrLf & PLrow("Title")
                    End If
                Next

            Catch ex As Exception
                mbSuccess = False
                ' CommandText is empty until the first row is reached, so an early failure shows
                ' only the exception text.
                errmessage = "Playlist song - " & cmd.CommandText & ex.Message
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Loads the RTF into the hidden RichTextBox, applies AFmodule.checkColour and returns the
    ''' control's re-serialized RTF. If the control rejects the text, the input is returned
    ''' unchanged. rtbHidden is shared with getText and setparams, so each call replaces its
    ''' contents.
    ''' </summary>
    Private Function getrtf(ByVal strtext As String) As String
        Try
            rtbHidden.Rtf = strtext

            AFmodule.checkColour(rtbHidden)

        Catch ex As Exception
            Return strtext
        End Try

        Return rtbHidden.Rtf
    End Function
    ''' <summary>
    ''' Returns the plain text of an RTF string by loading it into rtbHidden; if loading throws, the
    ''' input comes back unchanged.
    ''' </summary>
    Private Function getText(ByVal strText As String) As String
        Try
            rtbHidden.Rtf = strText
        Catch ex As Exception
            Return strText
        End Try
        Return rtbHidden.Text

    End Function

    ''' <summary>
    ''' Fills every song parameter of commd by name from dr, substituting defaults for nulls, and
    ''' sets curMusicKey for the later UpdateImages call. The parameters must already exist on the
    ''' command. Any missing parameter or failed conversion sets mbSuccess False and errmessage to
    ''' the exception text; otherwise mbSuccess ends True.
    ''' </summary>
    Private Sub setparams(ByVal commd As VistaDBCommand, ByVal dr As DataRow)
        Try
            With commd
                ' An empty plain-text SongFile means the row carries no RTF chord sheet, so the
                ' ChordSheet column is used to rebuild it below.
                Dim strChordSheet As String = AFmodule.ConvertRtfToText(dr("SongFile"))


                Dim strLyricsFile As String = ""
                If Not dr.IsNull("LyricsFile") Then
                    strLyricsFile = AFmodule.ConvertRtfToText(dr("LyricsFile"))
                End If
                .Parameters("@Melody").Value = dr("Melody")
                .Parameters("@SongKey").Value = dr("SongKey")
                .Parameters("@Minor").Value = dr("Minor")

                .Parameters("@UseImage").Value = dr("UseImage")


                ' The plain ChordSheet text is turned into RTF through rtbHidden; a null or
                ' unassignable value stores the RTF of an empty box.
                If strChordSheet = "" Then
                    If Not dr.IsNull("ChordSheet") Then
                        Try
                            rtbHidden.Text = dr("ChordSheet")
                        Catch ex As Exception
                            rtbHidden.Text = ""
                        End Try
                    Else
                        rtbHidden.Text = ""
                    End If
                    .Parameters("@SongFile").Value = rtbHidden.Rtf
                Else
                    .Parameters("@SongFile").Value = AFmodule.ConverttoRtf(dr("SongFile"))
                End If
                .Parameters("@AudioPath").Value = dr("AudioPath")

                .Parameters("@Notes").Value = dr("Notes")
                .Parameters("@FSize").Value = dr("FSize")
                .Parameters("@ImgToPage").Value = dr("ImgToPage")
                .Parameters("@DefaultTitle").Value = dr("DefaultTitle")
                ' A null Tempo defaults to 120, and a null Measure defaults to 4.
                If dr.IsNull("Tempo") Then
                    .Parameters("@Tempo").Value = 120
                Else
                    .Parameters("@Tempo").Value = dr("Tempo")
                End If
                If dr.IsNull("Measure") Then
                    .Parameters("@Measure").Value = 4
                Else
                    .Parameters("@Measure").Value = dr("Measure")
                End If
                .Parameters("@FirstLine").Value = dr("FirstLine")
                If dr.IsNull("Author") Then
                    .Parameters("@Author").Value = ""
                Else
                    .Parameters("@Author").Value = dr("Author")
                End If
                .Parameters("@CopyrightInfo").Value = dr("Copyrightinfo")

                ' Lyrics follow the same rule: when LyricsFile has no text, RTF is rebuilt from
                ' the plain LyricsText column.
                If strLyricsFile = "" Then
                    If Not dr.IsNull("LyricsText") Then
                        Try
                            rtbHidden.Text = dr("LyricsText")
                        Catch ex As Exception
                            rtbHidden.Text = ""
                        End Try
                    Else
                        rtbHidden.Text = ""
                    End If
                    .Parameters("@LyricsFile").Value = rtbHidden.Rtf
                Else
                    .Parameters("@LyricsFile").Value = AFmodule.ConverttoRtf(dr("LyricsFile"))
                End If

                .Parameters("@keyFlat").Value = dr("keyFlat")
                .Parameters("@SongType").Value = dr("SongType")

                ' For SBsong rows the user's DisplayMode can override DefaultDisplay. Mode 0 with
                ' a non-blank chord sheet gives 0, mode 1 with ppsMusic above 0 gives 1, and
                ' anything else keeps the row value.
                If dr("SBsong") Then
                    If CurrentUser.DisplayMode = 0 And Trim(strChordSheet) <> "" Then
                        .Parameters("@DefaultDisplay").Value = 0
                    ElseIf CurrentUser.DisplayMode = 1 And CInt(dr("ppsMusic")) > 0 Then
                        .Parameters("@DefaultDisplay").Value = 1
                    Else
                        .Parameters("@DefaultDisplay").Value = dr("DefaultDisplay")
                    End If
                Else
                    .Parameters("@DefaultDisplay").Value = dr("DefaultDisplay")
                End If

                .Parameters("@CapoKey").Value = dr("CapoKey")
                .Parameters("@DisplayCapo").Value = dr("DisplayCapo")
                If dr.IsNull("TopicList") Then
                    .Parameters("@TopicList").Value = ""
                Else
                    .Parameters("@TopicList").Value = dr("TopicList")
                End If
                If dr.IsNull("Bibleref") Then
                    .Parameters("@Bibleref").Value = ""
                Else
                    .Parameters("@Bibleref").Value = dr("Bibleref")
                End If

                .Parameters("@SBSong").Value = dr("SBSong")
                .Parameters("@songGUID").Value = dr("songGUID")
                .Parameters("@publisherID").Value = dr("publisherID")
                ' Publisher songs store thisSongID as their PMBoxID instead of the row value.
                If mbPublisherSong Then
                    .Parameters("@PMBoxID").Value = thisSongID
                Else
                    .Parameters("@PMboxID").Value = dr("PMBoxID")
                End If
                .Parameters("@MaintDate").Value = dr("MaintDate")

                If dr.IsNull("ChordSheet") Then
                    ' When ChordSheet is null, the plain text extracted from SongFile is stored
                    ' instead.
                    .Parameters("@ChordSheet").Value = strChordSheet
                Else
                    .Parameters("@ChordSheet").Value = dr("ChordSheet")
                End If

                If dr.IsNull("LyricsText") Then
                    .Parameters("@LyricsText").Value = AFmodule.ConvertRtfToText(dr("LyricsFile"))
                Else
                    .Parameters("@LyricsText").Value = dr("LyricsText")
                End If

                If dr.IsNull("CCLINumber") Then
                    .Parameters("@CCLINumber").Value = ""
                Else
                    .Parameters("@CCLINumber").Value = dr("CCLINumber")
                End If

                If dr.IsNull("Language") Then
                    ' A null Language falls back to the current user's EuroInd setting.
                    .Parameters("@Language").Value = AFmodule.CurrentUser.EuroInd
                Else
                    .Parameters("@Language").Value = dr("Language")
                End If

                .Parameters("@DisplayHorizontal").Value = dr("DisplayHorizontal")

                Dim ppsChords, ppsMusic, ppsboth, iImg As Integer
                ppsChords = dr("ppsChords")
                ppsMusic = dr("ppsMusic")
                ppsboth = dr("ppsBoth")
                ' When all three page counts arrive as zero they are unpacked from ImgToPage. For
                ' example, 20305 gives ppsBoth 2, ppsChords 3 and ppsMusic 5, and 120305 gives the
                ' same values because the 100000 digit is dropped. A value below 100 gives
                ' ppsChords 1 and ppsMusic equal to the value; exactly 100 gives ppsChords 1 and
                ' ppsMusic 0, and exactly 10000 gives ppsBoth 1.
                If ppsChords = 0 And ppsMusic = 0 And ppsboth = 0 Then
                    iImg = dr("ImgToPage")
                    If iImg >= 10000 Then
                        If iImg >= 100000 Then
                            ' For 120305, 120305 \ 10000 is 12 and subtracting 10 gives 2;
                            ' removing 100000 + 20000 leaves 305 for the next step.
                            ppsboth = iImg \ 10000 - 10
                            iImg -= 100000 + 10000 * ppsboth
                        Else
                            ppsboth = iImg \ 10000
                            iImg -= 10000 * ppsboth
                        End If
                    Else
                        ppsboth = 0
                    End If
                    If iImg >= 100 Then
                        ppsChords = iImg \ 100
                        iImg -= 100 * ppsChords
                    Else
                        ppsChords = 1
                    End If
                    ppsMusic = iImg
                End If
                .Parameters("@ppsBoth").Value = ppsboth
                .Parameters("@ppsChords").Value = ppsChords
                .Parameters("@ppsMusic").Value = ppsMusic
                ' Repeats the DisplayMode 1 rule with the unpacked ppsMusic, because the earlier
                ' check saw the row value, which is 0 when the counts are packed. For example,
                ' ImgToPage 20305 gives ppsMusic 5, so DefaultDisplay becomes 1.
                If dr("SBsong") AndAlso CurrentUser.DisplayMode = 1 And ppsMusic > 0 Then .Parameters("@DefaultDisplay").Value = 1

                ' A null musicKey falls back to the song key; InsertSong passes the result on to
                ' UpdateImages.
                If dr.IsNull("musicKey") Then
                    curMusicKey = dr("SongKey")
                Else
                    curMusicKey = dr("musicKey")
                End If
                .Parameters("@musicKey").Value = curMusicKey

                ' These three columns may be absent from dr. columnexists guards each lookup, and
                ' a missing or null value becomes an empty string or 0.
                If VistaDBConn.columnexists("songnumber", dr) Then
                    .Parameters("@songnumber").Value = dr("songnumber")
                Else
                    .Parameters("@songnumber").Value = ""
                End If

                If VistaDBConn.columnexists("disableprint", dr) Then
                    If dr.IsNull("disableprint") Then
                        .Parameters("@disableprint").Value = 0
                    Else
                        .Parameters("@disableprint").Value = dr("disableprint")
                    End If
                Else
                    .Parameters("@disableprint").Value = 0
                End If
                If VistaDBConn.columnexists("disableupload", dr) Then
                    If dr.IsNull("disableupload") Then
                        .Parameters("@disableupload").Value = 0
                    Else
                        .Parameters("@disableupload").Value = dr("disableupload")
                    End If
                Else
                    .Parameters("@disableupload").Value = 0
                End If


            End With
            ' Reached only after every assignment above succeeded.
            mbSuccess = True
        Catch ex As Exception
            mbSuccess = False
            errmessage = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the local song with the given GUID and sets dupSongID to its SongID. It returns the
    ''' song's MaintDate, or its CreateDate when MaintDate is null. With no match, or on any query
    ''' error, it returns Nothing (Date.MinValue) and dupSongID stays 0. Open is outside the Try, so
    ''' a connection failure reaches the caller.
    ''' </summary>
    Private Function DuplicateDate(ByVal strGUID As String) As Date
        Dim MaintDate As Date = Nothing
        dupSongID = 0
        Dim vdbConn As New VistaDBConnection(AFmodule.dbConnections.curConString)
        vdbConn.Open()
        Try
            Dim mydataAdapter As New VistaDBDataAdapter("Select songID, MaintDate, CreateDate from Songs where songGUID = @songGUID", vdbConn)
            mydataAdapter.SelectCommand.Parameters.Add("@songGUID", VistaDBType.String)
            mydataAdapter.SelectCommand.Parameters("@songGUID").Value = strGUID

            Dim mydataSet As New DataSet
            mydataAdapter.Fill(mydataSet)
            ' When several songs share the GUID, only the first returned row is used.
            If mydataSet.Tables(0).Rows.Count > 0 Then
                With mydataSet.Tables(0).Rows(0)
                    If .IsNull("MaintDate") Then
                        MaintDate = .Item("CreateDate")
                    Else
                        MaintDate = .Item("MaintDate")
                    End If
                    dupSongID = .Item("SongID")
                End With
            End If
            mydataAdapter.Dispose()
        Catch ex As Exception
        End Try
        vdbConn.Close()
        Return MaintDate

    End Function
End Class
