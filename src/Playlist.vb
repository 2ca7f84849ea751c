' Holds one playlist's identity, its flags and its ordered song collection, and writes that
' collection to the PlaylistDetails table. PLSave runs inside one VistaDB transaction. It clears
' the playlist's rows and then reinserts one row per song from SongList, numbering each song's
' position as it goes. The nested PLSongs collection stores PLSong entries. Its ReOrderList moves
' one entry to a new slot by shifting the entries between the old and new slots, so the positions
' that PLSave writes follow the order the collection is left in.
Imports VistaDB
Imports VistaDB.Provider

Public Class Playlist
    Private pPLIndex As Integer
    Private pPlaylistName As String
    Private pPLID As Integer = 0
    Private pPLOpened As Boolean = False
    ''' <summary>
    ''' Created on first read of SongList when still Nothing, so callers and PLSave never see a null
    ''' collection.
    ''' </summary>
    Private pPLsongs As PLSongs

    Private pPLCreateDate As Date

    ''' <summary>
    ''' Set to True by PLSave only after its transaction commits; a failed save leaves the previous
    ''' value.
    ''' </summary>
    Private pFromdb As Boolean

    Public Property FromDB() As Boolean
        Get
            Return pFromdb
        End Get
        Set(ByVal Value As Boolean)
            pFromdb = Value
        End Set
    End Property


    Public Property PLCreateDate() As Date
        Get
            Return pPLCreateDate
        End Get
        Set(ByVal Value As Date)
            pPLCreateDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Lazily creates an empty PLSongs, so a playlist that never had songs assigned saves as zero
    ''' rows rather than failing in the For Each.
    ''' </summary>
    Public Property SongList() As PLSongs
        Get
            If IsNothing(pPLsongs) Then
                pPLsongs = New PLSongs
            End If
            Return pPLsongs
        End Get
        Set(ByVal Value As PLSongs)
            pPLsongs = Value
        End Set
    End Property


    Public Property PLOpened() As Boolean
        Get
            Return pPLOpened
        End Get
        Set(ByVal Value As Boolean)
            pPLOpened = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to 0 and is the key PLSave uses for both the delete and every inserted row, so it
    ''' must be set before saving.
    ''' </summary>
    Public Property PLID() As Integer
        Get
            Return pPLID
        End Get
        Set(ByVal Value As Integer)
            pPLID = Value
        End Set
    End Property

    Public Property PlaylistName() As String
        Get
            Return pPlaylistName
        End Get
        Set(ByVal Value As String)
            pPlaylistName = Value
        End Set
    End Property
    Public Property PLIndex() As Integer
        Get
            Return pPLIndex
        End Get
        Set(ByVal Value As Integer)
            pPLIndex = Value
        End Set
    End Property


    ''' <summary>
    ''' Deletes every stored row for PLID, then inserts one row per song in list order. An empty
    ''' SongList leaves no rows. An exception at any step is shown to the user and not rethrown,
    ''' and the stored rows are rolled back to what they were.
    ''' </summary>
    Public Sub PLSave()
        ' The Using block disposes the connection even when an exception escapes the Catch, for
        ' example from the message box.
        Using dbConnectProj As New VistaDBConnection(dbConnections.curConString)
            dbConnectProj.Open()
            Dim cmdinsert As VistaDBCommand = dbConnectProj.CreateCommand
            ' The delete and every insert share this transaction, so a failure partway through
            ' leaves none of the new rows and restores the deleted ones.
            Dim plTrans As VistaDBTransaction = dbConnectProj.BeginTransaction()
            cmdinsert.Transaction = plTrans
            Try
                'Delete all existing entries first
                cmdinsert.CommandText = "Delete from PlaylistDetails where PLID = " & PLID
                cmdinsert.CommandType = CommandType.Text
                cmdinsert.ExecuteNonQuery()
                'Build statement for reinsertion
                cmdinsert.CommandText = "INSERT INTO PlaylistDetails(PLID, SongID, SongKey, " &
                    "UseImage, Notes, FSize, ImgtoPage, CreateDate, LyricsFile, DefaultDisplay, SongType, Background, posn, " &
                    "PowerPointPath, SongFile, keyFlat, Title, TransVal, CapoKey, DisplayCapo, " &
                    "TopicList, Bibleref, SBSong, MaintDate, songGUID, publisherID, PMboxID, ChordSheet, LyricsText) " &
                    "VALUES (@PLID, @SongID, @SongKey, @UseImage, @Notes, @FSize, @ImgtoPage, " &
                    "GETDATE(), @LyricsFile, @DefaultDisplay, @SongType, '', @posn, '', " &
                    "@SongFile, @keyFlat, @Title, @TransVal, @CapoKey, @DisplayCapo, '', '', 0, " &
                    "GETDATE(), @songGUID, @publisherID, @PMboxID, '', '')"
                ' Parameters are added once here and only their values are reassigned for each
                ' song, so one command object serves every insert.
                With cmdinsert
                    .Parameters.Add("@PLID", VistaDBType.NChar)
                    .Parameters("@PLID").Value = PLID
                    .Parameters.Add("@SongID", VistaDBType.Int)
                    .Parameters.Add("@SongKey", VistaDBType.Text)
                    .Parameters.Add("@UseImage", VistaDBType.Bit)
                    .Parameters.Add("@Notes", VistaDBType.Text)
                    .Parameters.Add("@FSize", VistaDBType.Int)
                    .Parameters.Add("@ImgToPage", VistaDBType.Int)
                    .Parameters.Add("@LyricsFile", VistaDBType.Text)
                    .Parameters.Add("@DefaultDisplay", VistaDBType.Int)
                    .Parameters.Add("@SongType", VistaDBType.Int)
                    .Parameters.Add("@Posn", VistaDBType.Int)
                    .Parameters.Add("@SongFile", VistaDBType.Text)
                    .Parameters.Add("@keyFlat", VistaDBType.Bit)
                    .Parameters.Add("@Title", VistaDBType.Text)
                    .Parameters.Add("@TransVal", VistaDBType.Int)
                    .Parameters.Add("@CapoKey", VistaDBType.Text)
                    .Parameters.Add("@DisplayCapo", VistaDBType.Bit)
                    .Parameters.Add("@songGUID", VistaDBType.Text)
                    .Parameters.Add("@publisherID", VistaDBType.Int)
                    .Parameters.Add("@PMboxID", VistaDBType.Int)
                End With
                ' Positions are 1-based. Three songs are stored with posn 1, 2 and 3 in collection
                ' order.
                Dim lngPosn As Integer = 0
                For Each dbsong As PLSong In SongList()
                    lngPosn = lngPosn + 1
                    ' The number is written back into the in-memory song before its insert, and a
                    ' later rollback does not undo it.
                    dbsong.PlaylistPosn = lngPosn
                    With cmdinsert
                        .Parameters("@SongID").Value = dbsong.Details.SongID
                        .Parameters("@SongKey").Value = dbsong.Details.SongKey.CurrentKey
                        ' UseImage is 1 only when the display mode is exactly 1. A display mode of
                        ' 2 stores UseImage 0 and DefaultDisplay 2.
                        If dbsong.PLdefaultDisplay = 1 Then
                            .Parameters("@UseImage").Value = 1
                        Else
                            .Parameters("@UseImage").Value = 0
                        End If
                        .Parameters("@Notes").Value = dbsong.PLNotes
                        .Parameters("@FSize").Value = dbsong.PLFsize
                        ' The page value is derived from the song's three pps flags together with
                        ' the playlist display mode.
                        .Parameters("@ImgToPage").Value = ArchivePaging.archImgTopage(dbsong.Details.ppsChords, dbsong.Details.ppsMusic, dbsong.Details.ppsBoth, dbsong.PLdefaultDisplay)
                        .Parameters("@LyricsFile").Value = ""
                        .Parameters("@DefaultDisplay").Value = dbsong.PLdefaultDisplay
                        .Parameters("@SongType").Value = dbsong.Details.SongType
                        .Parameters("@Posn").Value = dbsong.PlaylistPosn
                        .Parameters("@SongFile").Value = ""
                        .Parameters("@keyFlat").Value = dbsong.Details.SongKey.keyFlat
                        .Parameters("@Title").Value = dbsong.Title
                        .Parameters("@TransVal").Value = dbsong.PLTransVal
                        .Parameters("@CapoKey").Value = dbsong.PLCapoKey.TransposeKey
                        .Parameters("@DisplayCapo").Value = dbsong.PLDisplayCapoChords
                        .Parameters("@songGUID").Value = dbsong.Details.songGUID
                        .Parameters("@publisherID").Value = dbsong.Details.PublisherID
                        .Parameters("@PMboxID").Value = dbsong.Details.PMBoxID
                    End With
                    cmdinsert.ExecuteNonQuery()
                Next
                plTrans.Commit()
                pFromdb = True
            Catch E As Exception
                ' Undoes both the delete and any inserts already run, then reports the message
                ' instead of rethrowing, so callers cannot tell from the return that the save
                ' failed.
                plTrans.Rollback()
                gMsgResult = ShowMessageBox(E.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
            End Try
            dbConnectProj.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Typed wrapper over CollectionBase that casts entries to PLSong on read. Indexing outside 0
    ''' to Count-1 throws from the underlying list.
    ''' </summary>
    Public Class PLSongs
        Inherits CollectionBase

        ' Call set or get method by index.
        Default Public Property Item(ByVal index As Integer) As PLSong
            Get
                Return CType(List(index), PLSong)
            End Get
            Set(ByVal Value As PLSong)
                List(index) = Value
            End Set
        End Property

        Public Function IndexOf(ByVal value As PLSong) As Integer
            Return List.IndexOf(value)
        End Function

        Public Function Add(ByVal value As PLSong) As Integer
            Return (List.Add(value))
        End Function

        ''' <summary>
        ''' Takes an index, not a song. It removes the object found at that index by equality, so if
        ''' the same object also sits earlier in the list, the earlier occurrence is removed. It
        ''' always returns 0.
        ''' </summary>
        Public Function Remove(ByVal value As Integer) As Integer
            List.Remove(List(value))
            Return (0)
        End Function

        ''' <summary>
        ''' Moves thisPLSong from slot intOld to slot intNew by shifting the entries in between one
        ''' step toward intOld. The caller must pass the song that was at intOld, because that slot
        ''' is overwritten by the shift. Both indexes must be valid.
        ''' </summary>
        Public Sub ReOrderList(ByVal intNew As Integer, ByVal intOld As Integer, ByVal thisPLSong As PLSong)
            Dim oldRec, copyRec As PLSong
            If intNew = intOld Then Exit Sub
            If intNew > intOld Then
                ' Moving forward shifts entries down. With A,B,C,D, moving A from 0 to 2 copies B
                ' into 0 and C into 1, then places A at 2, giving B,C,A,D.
                For i As Integer = intOld + 1 To intNew
                    oldRec = New PLSong()
                    copyRec = New PLSong()
                    oldRec = Me(i)
                    ' Each shifted entry is replaced by a new PLSong carrying only the fields set
                    ' here. Other fields, such as the capo key, capo display flag and position,
                    ' keep whatever a new PLSong starts with.
                    copyRec.Eurokey = oldRec.Details.sLanguage
                    copyRec.Details = oldRec.Details
                    copyRec.PLFsize = oldRec.PLFsize
                    copyRec.PLDisplayText = oldRec.PLDisplayText
                    copyRec.PLTransVal = oldRec.PLTransVal
                    copyRec.Title = oldRec.Title
                    copyRec.PLdefaultDisplay = oldRec.PLdefaultDisplay
                    copyRec.PLNotes = oldRec.PLNotes
                    Me(i - 1) = copyRec
                Next
            Else
                ' Moving backward shifts entries up. With A,B,C,D, moving D from 3 to 1 copies C
                ' into 3 and B into 2, then places D at 1, giving A,D,B,C.
                For i As Integer = intOld To intNew + 1 Step -1
                    oldRec = New PLSong()
                    copyRec = New PLSong()
                    oldRec = Me(i - 1)
                    copyRec.Eurokey = oldRec.Details.sLanguage
                    copyRec.Details = oldRec.Details
                    copyRec.PLFsize = oldRec.PLFsize
                    copyRec.PLDisplayText = oldRec.PLDisplayText
                    copyRec.PLTransVal = oldRec.PLTransVal
                    copyRec.Title = oldRec.Title
                    copyRec.PLdefaultDisplay = oldRec.PLdefaultDisplay
                    copyRec.PLNotes = oldRec.PLNotes
                    Me(i) = copyRec
                Next
            End If
            ' The moved song itself is stored as passed, not copied, so it keeps all of its
            ' fields.
            Me(intNew) = thisPLSong
        End Sub
    End Class

End Class
