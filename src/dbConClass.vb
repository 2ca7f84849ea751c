' Wraps one VistaDB database file. It keeps the file's path and connection string, upgrades the
' song schema when it is out of date, and manages per-user "part" choices kept in UserTable,
' PartsTable and UserSongParts. The curDBase setter must run first, because it fills the
' connection string, folder and file name that later calls use. CreateColumns is the main entry
' point: it adds missing columns, rewrites the song procedures, loads the parts list, and finds or
' inserts the user row. It then calls checkpartsTables, which builds any tables still missing. The
' table flags it sets gate the save methods, and most methods open their own short-lived
' connection and swallow errors.
Imports System.IO
Imports System.Text

Public Class dbConClass
    ''' <summary>
    ''' Holds the connection string, data folder, full database file path and file name. The
    ''' curDBase setter fills all four together, and every method that opens a provider connection
    ''' uses the connection string.
    ''' </summary>
    Private pconstring, pcurPath, pcurdBase, pcurdBaseName As String
    Private mbUserTableExists As Boolean = False ' true if userTable created
    ''' <summary>
    ''' Set by the probe in CreateColumns and by checkpartsTables after a create attempt. While it
    ''' is False, checkpartsTables tries to build the table again.
    ''' </summary>
    Private mbPartsTableExists As Boolean = False
    ''' <summary>
    ''' The gate checked by saveUserPart. It is set in the same way as the other table flags.
    ''' </summary>
    Private mbUserSongPartsExists As Boolean = False
    ''' <summary>
    ''' Only addAllparams writes this message; the other methods swallow their exceptions without
    ''' recording them.
    ''' </summary>
    Private mberrormessage As String = ""
    ''' <summary>
    ''' Set by CreateColumns. While it is empty, both the user-row lookup and the user-row insert
    ''' are skipped.
    ''' </summary>
    Private puserGuid As String = ""
    Private puserPartID As Integer = 0 ' user part setting
    Private puserPartdesc As String = "Default" ' user part description
    ''' <summary>
    ''' Cached parts list keyed by the PartID as text. Every list built by getAllParts starts with a
    ''' "Default" entry under key "0".
    ''' </summary>
    Private pPartsCol As Collection
    ''' <summary>
    ''' A value of 0 means no user row has been found or created yet. checkpartsTables inserts a
    ''' user row only while this is 0.
    ''' </summary>
    Private pUserID As Integer 'Users table id


    Public Property userID() As Integer
        Get
            Return pUserID
        End Get
        Set(value As Integer)
            pUserID = value
        End Set
    End Property

    ''' <summary>
    ''' Reloads lazily from the database when the cache is Nothing or empty. A successful
    ''' getAllParts holds at least the Default entry, so the reload normally happens once until
    ''' resetPartsCol or the setter replaces the list.
    ''' </summary>
    Public Property PartsCol As Collection
        Get
            If pPartsCol Is Nothing Then
                pPartsCol = getAllParts()
            ElseIf pPartsCol.Count = 0 Then
                pPartsCol = getAllParts()
            End If
            Return pPartsCol
        End Get
        Set(value As Collection)
            pPartsCol = value
        End Set
    End Property

    Public Property userPartDesc() As String
        Get
            Dim prt As String = puserPartdesc

            Return prt
        End Get
        Set(value As String)
            puserPartdesc = value
        End Set
    End Property

    Public Property userPartID() As Integer
        Get
            Return puserPartID
        End Get
        Set(value As Integer)
            puserPartID = value
        End Set
    End Property

    Public Property userGUID() As String
        Get
            Return puserGuid
        End Get
        Set(value As String)
            puserGuid = value
        End Set
    End Property

    Public Property ErrorMessage() As String
        Get
            Return mberrormessage
        End Get
        Set(ByVal value As String)
            mberrormessage = value
        End Set
    End Property

    Public Property UserSongPartsExists() As Boolean
        Get
            Return mbUserSongPartsExists
        End Get
        Set(ByVal value As Boolean)
            mbUserSongPartsExists = value
        End Set
    End Property

    Public Property PartsTableExists() As Boolean
        Get
            Return mbPartsTableExists
        End Get
        Set(ByVal value As Boolean)
            mbPartsTableExists = value
        End Set
    End Property

    Public Property userTableExists() As Boolean
        Get
            Return mbUserTableExists
        End Get
        Set(ByVal value As Boolean)
            mbUserTableExists = value
        End Set
    End Property

    Public Property curDBaseName() As String
        Get
            Return pcurdBaseName
        End Get
        Set(ByVal value As String)
            pcurdBaseName = value
        End Set
    End Property

    Public Property curDBase() As String
        Get
            Return pcurdBase
        End Get
        Set(ByVal value As String)
            ' set also points to path and constring
            pcurdBase = value
            ' The connection string is built from the file path alone. For example, setting
            ' "C:\data\songs.vdb5" gives "Data Source=C:\data\songs.vdb5", a folder of "C:\data"
            ' and a name of "songs.vdb5".
            pconstring = ("Data Source=" & pcurdBase)
            Dim fiTemp As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(value)
            pcurPath = fiTemp.DirectoryName
            pcurdBaseName = fiTemp.Name
        End Set
    End Property

    ''' <summary>
    ''' Setting this directly leaves the path fields unchanged. The backup in CreateColumns and
    ''' tablecreated read the file path, not this string, so curDBase still has to be set.
    ''' </summary>
    Public Property curConString() As String
        Get
            Return pconstring
        End Get
        Set(ByVal value As String)
            pconstring = value
        End Set
    End Property

    ''' <summary>
    ''' CreateColumns uses this folder as the parent of its "backups" folder.
    ''' </summary>
    Public Property curDataPath() As String
        Get
            Return pcurPath
        End Get
        Set(ByVal value As String)
            pcurPath = value
        End Set
    End Property

    Public Function addAllparams(commd As VistaDB.Provider.VistaDBCommand) As Boolean
        ' The result starts True, and only the Catch turns it False.
        Addallparams = True
        Try
            With commd
                .Parameters.Add("@Melody", VistaDB.VistaDBType.Char)
                .Parameters.Add("@SongKey", VistaDB.VistaDBType.NVarChar)
                .Parameters.Add("@Minor", VistaDB.VistaDBType.Bit)
                .Parameters.Add("@UseImage", VistaDB.VistaDBType.Bit)
                .Parameters.Add("@SongFile", VistaDB.VistaDBType.NText)
                .Parameters.Add("@AudioPath", VistaDB.VistaDBType.NVarChar)
                .Parameters.Add("@Notes", VistaDB.VistaDBType.NVarChar)
                .Parameters.Add("@FSize", VistaDB.VistaDBType.Int)
                .Parameters.Add("@ImgToPage", VistaDB.VistaDBType.Int)
                .Parameters.Add("@DefaultTitle", VistaDB.VistaDBType.NVarChar)
                .Parameters.Add("@Tempo", VistaDB.VistaDBType.Int)
                .Parameters.Add("@Measure", VistaDB.VistaDBType.Int)
                .Parameters.Add("@FirstLine", VistaDB.VistaDBType.NVarChar)
                .Parameters.Add("@Author", VistaDB.VistaDBType.NVarChar)
                .Parameters.Add("@CopyrightInfo", VistaDB.VistaDBType.NVarChar)
                .Parameters.Add("@LyricsFile", VistaDB.VistaDBType.NText)
                .Parameters.Add("@keyFlat", VistaDB.VistaDBType.Bit)
                .Parameters.Add("@DefaultDisplay", VistaDB.VistaDBType.Int)
                .Parameters.Add("@SongType", VistaDB.VistaDBType.Int)
                .Parameters.Add("@CapoKey", VistaDB.VistaDBType.NVarChar)
                .Parameters.Add("@DisplayCapo", VistaDB.VistaDBType.Bit)
                .Parameters.Add("@TopicList", VistaDB.VistaDBType.NVarChar)
                .Parameters.Add("@Bibleref", VistaDB.VistaDBType.NText)
                .Parameters.Add("@SBSong", VistaDB.VistaDBType.Bit)
                .Parameters.Add("@MaintDate", VistaDB.VistaDBType.DateTime)
                .Parameters.Add("@songGUID", VistaDB.VistaDBType.NVarChar)
                .Parameters.Add("@publisherID", VistaDB.VistaDBType.Int)
                .Parameters.Add("@PMboxID", VistaDB.VistaDBType.Int)
                .Parameters.Add("@ChordSheet", VistaDB.VistaDBType.NText)
                .Parameters.Add("@LyricsText", VistaDB.VistaDBType.NText)
                .Parameters.Add("@CCLINumber", VistaDB.VistaDBType.NVarChar)
                .Parameters.Add("@Language", VistaDB.VistaDBType.Int)
                .Parameters.Add("@DisplayHorizontal", VistaDB.VistaDBType.Bit)
                .Parameters.Add("@ppsBoth", VistaDB.VistaDBType.SmallInt)
                .Parameters.Add("@ppsChords", VistaDB.VistaDBType.SmallInt)
                .Parameters.Add("@ppsMusic", VistaDB.VistaDBType.SmallInt)
                .Parameters.Add("@musicKey", VistaDB.VistaDBType.NVarChar)


                ' These last three match the columns that CreateColumns adds. In both procedures
                ' they carry defaults ('' and 0).
                .Parameters.Add("@songnumber", VistaDB.VistaDBType.NVarChar) 'v102
                .Parameters.Add("@disableprint", VistaDB.VistaDBType.Bit)
                .Parameters.Add("@disableupload", VistaDB.VistaDBType.Bit)
            End With
            Addallparams = True

        Catch ex As Exception
            Addallparams = False
            mberrormessage = ex.Message
        End Try


    End Function

    ''' <summary>
    ''' Finds or creates a part by name in one batch and returns its PartID. On any failure it
    ''' returns 0, the same id that getAllParts treats as Default. For example, an absent "Alto" is
    ''' inserted and its new identity, say 3, comes back; a second call with "Alto" returns 3 from
    ''' the select.
    ''' </summary>
    Public Function getPartIDfromName(strPartName As String) As Integer
        getPartIDfromName = 0

        ' Connection.Open sits inside the Try, so an unreachable database gives 0 rather than an
        ' exception.
        Using Connection As New VistaDB.Provider.VistaDBConnection(pconstring)
            Dim Command As New VistaDB.Provider.VistaDBCommand
            Try
                Connection.Open()
                Command.Connection = Connection
                With Command

                    .Parameters.Clear()
                    .CommandText =
                        "declare @ExistPart Int " &
                         "select @ExistPart = PartID from PartsTable where PartName = @Partname; if @ExistPart is null BEGIN Insert Into PartsTable(PartName) values(@Partname); SET @Identity = @@IDENTITY; END ELSE SET @Identity = @ExistPart;"

                    .CommandType = CommandType.Text
                    .Parameters.Add("@Partname", VistaDB.VistaDBType.NVarChar)
                    .Parameters.Add("@Identity", VistaDB.VistaDBType.Int)
                    ' @Identity must be an Output parameter so that the value SET inside the batch
                    ' can be read after ExecuteNonQuery.
                    .Parameters("@Identity").Direction = ParameterDirection.Output
                    .Parameters("@Partname").Value = strPartName

                    .ExecuteNonQuery()
                    getPartIDfromName = CInt(.Parameters("@Identity").Value)
                End With
            Catch ex As Exception
                getPartIDfromName = 0
            End Try
            Connection.Close()

        End Using
    End Function


    ''' <summary>
    ''' Returns DDL that redefines the existing UpdateSong procedure with the full column list.
    ''' ALTER needs the procedure to exist already. Because the three newest parameters have
    ''' defaults, calls that leave them out still bind.
    ''' </summary>
    Public Function setUpdateSongSP() As String

        Return "ALTER PROCEDURE [UpdateSong] @SongID Int, @Melody Char, @SongKey NVarChar, @Minor Bit,@UseImage Bit,@SongFile NVarChar(MAX),@AudioPath NVarChar,@Notes NVarChar,@FSize Int,@ImgtoPage Int,@DefaultTitle NVarChar,@Tempo Int,@Measure Int,@FirstLine NVarChar,@Author NVarChar,@CopyrightInfo NVarChar,@LyricsFile NVarChar(MAX),@keyFlat Bit,@DefaultDisplay Int,@SongType Int,@CapoKey NVarChar,@DisplayCapo Bit,@TopicList NVarChar,@Bibleref NVarChar(MAX),@SBSong Bit,@MaintDate DateTime,@songGuid NVarChar,@publisherID Int,@PMboxID Int,@ChordSheet NVarChar(MAX),@LyricsText NVarChar(MAX),@CCLINumber NVarChar,@Language Int,@DisplayHorizontal Bit,@ppsBoth SmallInt,@ppsChords SmallInt,@ppsMusic SmallInt,@musicKey NVarChar,@songnumber NVarChar = '',@disableprint Bit = 0,@disableupload Bit = 0 " &
            "AS BEGIN Update Songs " &
            "set Melody = @Melody, SongKey = @SongKey, Minor = @Minor, UseImage = @UseImage, SongFile = @SongFile, AudioPath = @AudioPath, Notes = @Notes, FSize = @FSize, ImgToPage = @ImgTopage, DefaultTitle = @DefaultTitle, Tempo = @Tempo, Measure = @Measure, FirstLine = @FirstLine, Author = @Author, CopyrightInfo = @CopyrightInfo, LyricsFile = @LyricsFile," &
                        "keyFlat = @keyFlat, DefaultDisplay = @DefaultDisplay, SongType = @SongType, CapoKey = @CapoKey, DisplayCapo = @DisplayCapo, TopicList = @TopicList, Bibleref = @Bibleref, SBSong = @SBSong, MaintDate = @MaintDate,ChordSheet = @ChordSheet, LyricsText = @LyricsText, CCLINumber = @CCLINumber, [Language] = @Language, DisplayHorizontal = @DisplayHorizontal, ppsBoth = @ppsBoth, ppsMusic = @ppsMusic, ppsChords = @ppsChords, musicKey = @musicKey, songnumber = @songnumber, disableprint = @disableprint, disableupload = @disableupload " &
            "WHERE SongID = @SongID END"
    End Function

    Private Function setInsertSongSP() As String
        Return "ALTER PROCEDURE [AddSong] @Melody Char, @SongKey NVarChar, @Minor Bit,@UseImage Bit,@SongFile NVarChar(MAX),@AudioPath NVarChar,@Notes NVarChar,@FSize Int,@ImgtoPage Int,@DefaultTitle NVarChar,@Tempo Int,@Measure Int,@FirstLine NVarChar,@Author NVarChar,@CopyrightInfo NVarChar,@LyricsFile NVarChar(MAX),@keyFlat Bit,@DefaultDisplay Int,@SongType Int,@CapoKey NVarChar,@DisplayCapo Bit,@TopicList NVarChar,@Bibleref NVarChar(MAX),@SBSong Bit,@MaintDate DateTime,@songGuid NVarChar,@publisherID Int,@PMboxID Int,@ChordSheet NVarChar(MAX),@LyricsText NVarChar(MAX),@CCLINumber NVarChar,@Language Int,@DisplayHorizontal Bit,@ppsBoth SmallInt,@ppsChords SmallInt,@ppsMusic SmallInt,@musicKey NVarChar,@songnumber NVarChar = '',@disableprint Bit = 0,@disableupload Bit = 0,@CreateDate datetime,@Identity Int OUT " &
                "AS BEGIN " &
                "DECLARE @myid uniqueidentifier = NEWID();" &
                "if @songGuid is null " &
                "BEGIN SET @songGuid = CAST(@myid as nvarchar) END " &
                "Insert Into Songs(Melody, SongKey, Minor, UseImage, SongFile, AudioPath, Notes, FSize, ImgToPage, DefaultTitle, CreateDate, Tempo, Measure, FirstLine, Author, CopyrightInfo, LyricsFile, keyFlat, DefaultDisplay, SongType, CapoKey, DisplayCapo, TopicList, Bibleref, SBSong, MaintDate, songGuid, publisherID, PMboxID, ChordSheet, LyricsText, CCLINumber, [Language], DisplayHorizontal, ppsBoth, ppsChords, ppsMusic,musicKey,songnumber,disableprint,disableupload) " &
               "values(@Melody, @SongKey, @Minor, @UseImage, @SongFile, @AudioPath, @Notes, @FSize, @ImgToPage, @DefaultTitle, @CreateDate, @Tempo, @Measure, @FirstLine, @Author, @CopyrightInfo, @LyricsFile, @keyFlat, @DefaultDisplay, @SongType, @CapoKey, @DisplayCapo, @TopicList, @Bibleref,@SBSong,@MaintDate, @songGuid, @publisherID, @PMboxID, @ChordSheet, @LyricsText, @CCLINumber, @Language, @DisplayHorizontal, @ppsBoth, @ppsChords, @ppsMusic, @musicKey, @songnumber, @disableprint, @disableupload); " &
                "SET @Identity = @@IDENTITY; END"
    End Function

    ''' <summary>
    ''' Returns True only when no exception escapes the main block. The nested Try blocks for the
    ''' backup, the print columns and the user lookup absorb their own failures. checkpartsTables
    ''' runs after the connection closes, whatever the outcome.
    ''' </summary>
    Public Function CreateColumns(struserGuid As String) As Boolean

        Dim bProcessOK As Boolean = False

        ' Stored before any database work, so checkpartsTables can still insert a user row if the
        ' lookup below is skipped or fails.
        puserGuid = struserGuid

        Using Connection As New VistaDB.Provider.VistaDBConnection(pconstring)
            Dim Command As New VistaDB.Provider.VistaDBCommand()
            Try
                Connection.Open()
                Dim bnewsongnumber As Boolean = False 'songnumber on SongsTable - Patch 102
                Dim bnewprintactions As Boolean = False 'Patch 174

                With Command
                    .Connection = Connection
                    .CommandType = CommandType.Text
                    ' Counts schema entries named songnumber. The code expects 2 once both Songs
                    ' and ImportSongs have the column, so any other count starts the upgrade.
                    .CommandText = "SELECT count(name) from [database schema] where typeid = 3 and name = 'songnumber'"
                    Dim intname As Integer
                    intname = CInt(Command.ExecuteScalar().ToString)
                    ' A count of 0 or 1 enters here. For example, if only Songs has the column the
                    ' count is 1, and the TRY/CATCH statements below add it only where it is
                    ' missing.
                    If intname <> 2 Then

                        ' do massive backup
                        Dim strBackupPath As String = pcurPath & "\backups"
                        ' Copies the database file before the schema changes. Any failure,
                        ' including an exception raised through the copy dialogs, is swallowed,
                        ' and the upgrade goes on without a backup.
                        Dim strBackupFile As String = pcurdBase
                        Try
                            If My.Computer.FileSystem.DirectoryExists(strBackupPath) = False Then
                                My.Computer.FileSystem.CreateDirectory(strBackupPath)
                            End If
                            ' The folder name joins today's date as dd_MM_yyyy with the current
                            ' time, with colons swapped for underscores (14:05:09 becomes
                            ' 14_05_09), because Windows names cannot hold colons. The file is
                            ' copied into that folder under a fixed name.
                            Dim strbackupfilename As String = strBackupPath & "\PM5Backup_preparts_" & Format(Date.Today, "dd_MM_yyyy") & " " & Replace(TimeString, ":", "_")
                            My.Computer.FileSystem.CopyFile(strBackupFile, strbackupfilename & "\PM5jubaldb.vdb5", Microsoft.VisualBasic.FileIO.UIOption.AllDialogs)
                        Catch ex As Exception

                        End Try

                        ' The select succeeds when the column exists, so the ALTER in the CATCH
                        ' runs only when it is missing, and re-running leaves an existing column
                        ' alone.
                        Dim detail As String = "BEGIN TRY select songnumber from Songs END TRY BEGIN CATCH ALTER TABLE Songs ADD songnumber nvarchar(50) DEFAULT ('') NOT NULL END CATCH"
                        .CommandText = detail
                        .ExecuteNonQuery()

                        detail = "BEGIN TRY select songnumber from ImportSongs END TRY BEGIN CATCH ALTER TABLE ImportSongs ADD songnumber nvarchar(50) DEFAULT ('') NOT NULL END CATCH"
                        .CommandText = detail
                        .ExecuteNonQuery()
                        ' Marks the procedures and full-text indexes for rebuilding below.
                        bnewsongnumber = True
                    End If

                    'check for new printactions columns
                    Try
                        ' Uses the same count-of-2 test for disableprint. Both print columns are
                        ' added in one ALTER, so disableupload is assumed present whenever
                        ' disableprint is. Only VistaDB SQL errors are caught and shown here;
                        ' anything else reaches the outer Catch and the method returns False.
                        .CommandText = "SELECT count(name) from [database schema] where typeid = 3 and name = 'disableprint'"
                        If CInt(Command.ExecuteScalar().ToString) <> 2 Then

                            Dim detail As String = "BEGIN TRY select disableprint from Songs END TRY BEGIN CATCH ALTER TABLE Songs ADD disableprint Bit DEFAULT ('0') NOT NULL, disableupload Bit DEFAULT ('0') NOT NULL END CATCH"
                            .CommandText = detail
                            .ExecuteNonQuery()

                            detail = "BEGIN TRY select disableprint from ImportSongs END TRY BEGIN CATCH ALTER TABLE ImportSongs ADD disableprint Bit DEFAULT ('0') NOT NULL, disableupload Bit DEFAULT ('0') NOT NULL END CATCH"
                            .CommandText = detail
                            .ExecuteNonQuery()
                            bnewprintactions = True
                        End If
                    Catch ex As VistaDB.Diagnostic.VistaDBSQLException
                        MessageBox.Show(ex.Message & " " & ex.ErrorId)
                    End Try

                    ' The procedures are rewritten only on the run that added a column, so an
                    ' up-to-date database skips this DDL.
                    If bnewsongnumber Or bnewprintactions Then

                        ' replace SP's
                        .CommandText = setInsertSongSP()
                        .ExecuteNonQuery()
                        .CommandText = setUpdateSongSP()
                        .ExecuteNonQuery()

                        .CommandText = "SELECT count(name) from [database schema] where typeid = 3 and name = 'songnumber'"
                        ' Re-counts the columns after the upgrade. The full-text indexes are
                        ' created only when songnumber is now in both tables, and only on the run
                        ' that added it.
                        If CInt(Command.ExecuteScalar().ToString) = 2 Then

                            If bnewsongnumber Then
                                'add the songnumber to the fulltextindex
                                .CommandText = "CREATE FULLTEXT INDEX searchtext ON Songs (SongFile, LyricsFile, Copyrightinfo, Melody, DefaultTitle, Author, Topiclist, CCLINumber, songnumber)"
                                .ExecuteNonQuery()

                                .CommandText = "CREATE FULLTEXT INDEX searchtitle ON SongTitles (Title)"
                                .ExecuteNonQuery()
                            End If

                        End If

                    End If


                    ' now carry on with parts tables
                    mbUserTableExists = TableExists("UserTable", Command)
                    ' All three probes share one command, and each TableExists call replaces its
                    ' CommandText.
                    mbPartsTableExists = TableExists("PartsTable", Command)
                    mbUserSongPartsExists = TableExists("UserSongParts", Command)
                    ' ok needs songImage table updated with SPs
                    If mbPartsTableExists = False Then
                        ' Runs only when PartsTable was missing, which is the first move to parts.
                        ' It adds PartID to songImages, where the TRY/CATCH again skips an
                        ' existing column, and rewrites AddSongImage so that @PartID defaults to
                        ' 0.
                        Command.CommandText = "BEGIN TRY select PartID from songImages END TRY BEGIN CATCH ALTER TABLE songImages ADD PartID Int DEFAULT (0) NOT NULL; CREATE INDEX ix_PartID ON songImages(PartID); END CATCH"
                        Command.ExecuteNonQuery()

                        Command.CommandText = "ALTER PROCEDURE [AddSongImage] @SongID Int, @ImgPath NVarChar, @Posn SmallInt, @imgAnnot NVarChar, @JumpMark NVarChar, @JumpMarkType Int, @musicKey NVarChar, @PartID Int = 0 AS BEGIN INSERT INTO SongImages values(@SongID, @ImgPath, @Posn, @imgAnnot, @JumpMark, @JumpMarkType, @musicKey, @PartID) END"
                        Command.ExecuteNonQuery()

                    End If

                    ' Loads the parts before checkpartsTables has run. If PartsTable does not
                    ' exist yet, the query fails inside getAllParts' Try and the list holds only
                    ' Default.
                    pPartsCol = getAllParts()


                    ' Reset here so that a skipped or failed lookup leaves 0, which
                    ' checkpartsTables reads as "no user row".
                    pUserID = 0
                    puserPartID = 0


                    ' The lookup needs both an existing UserTable and a non-empty GUID. Otherwise
                    ' the ids stay 0 for checkpartsTables to handle.
                    If mbUserTableExists And puserGuid <> "" Then

                        Try
                            .CommandText = "Select UserID, PartID from userTable where UserGuid = @UserGuid"
                            .Parameters.Clear()
                            .Parameters.Add("@UserGuid", VistaDB.VistaDBType.NVarChar)
                            .Parameters("@UserGuid").Value = puserGuid
                            Dim reader As VistaDB.Provider.VistaDBDataReader = .ExecuteReader()
                            ' If several rows share the GUID, the last row read sets both ids.
                            While reader.Read
                                pUserID = reader.GetInt32(0)
                                puserPartID = reader.GetInt32(1)
                            End While
                            reader.Close()
                            ' When no row exists for this GUID, one is inserted with part 0. The
                            ' trailing SELECT @@IDENTITY in the same batch returns the new id, and
                            ' the @UserGuid parameter is still attached from the lookup.
                            If pUserID = 0 Then
                                puserPartID = 0
                                .CommandText = "Insert into userTable(UserGuid, PartID) values(@UserGuid, 0);SELECT @@IDENTITY;"
                                pUserID = CInt(.ExecuteScalar())
                            End If
                        Catch ex As Exception
                            ' Any failure in the lookup or the insert leaves both ids at 0.
                            puserPartID = 0
                            pUserID = 0
                        End Try

                    End If

                End With
                bProcessOK = True
            Catch ex As Exception
                bProcessOK = False
            End Try

            Connection.Close()

        End Using
        ' Runs after the connection is closed and regardless of bProcessOK. It creates whichever
        ' of the three tables the flags still mark as missing.
        checkpartsTables()

        Return bProcessOK

    End Function

    Public Function TableExists(strTable As String, thiscmd As VistaDB.Provider.VistaDBCommand) As Boolean
        ' returns true if table is present

        Dim lngname As Integer = 0
        ' The caller's command must already have an open connection, and its CommandText is
        ' overwritten.
        thiscmd.CommandText = "select count(name) from [database schema] where typeid = 1 and name = '" & strTable & "'"
        Try
            lngname = CInt(thiscmd.ExecuteScalar().ToString)
        Catch ex As Exception
            Return False
        End Try
        ' Only a count of exactly 1 counts as present. A query failure has already returned False
        ' above.
        If lngname = 1 Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Sub checkpartsTables()
        ' For each flag still False, this tries to create the table. A failed create leaves the
        ' flag False, so a later call tries again.
        If mbUserTableExists = False Then
            Try
                mbUserTableExists = tablecreated("UserTable")
                ' The pUserID = 0 test stops a second insert when CreateColumns already found or
                ' created the user row. Right after UserTable is first created, pUserID is still 0
                ' from CreateColumns' reset, so a row is added here.
                If mbUserTableExists And pUserID = 0 And puserGuid <> "" Then
                    'create new userTable entry
                    Using Connection As New VistaDB.Provider.VistaDBConnection(pconstring)
                        Dim Command As New VistaDB.Provider.VistaDBCommand
                        Try
                            Connection.Open()
                            Command.Connection = Connection
                            With Command

                                .CommandType = CommandType.Text
                                ' Uses the same insert-and-return-identity batch as CreateColumns.
                                ' If the insert fails, the error is swallowed and pUserID stays 0.
                                .CommandText = "Insert into userTable(UserGuid, PartID) values(@UserGuid, 0);SELECT @@IDENTITY;"
                                .Parameters.Add("@UserGuid", VistaDB.VistaDBType.NVarChar)
                                .Parameters("@UserGuid").Value = puserGuid
                                pUserID = CInt(.ExecuteScalar())
                            End With
                        Catch ex As Exception
                        End Try

                        Connection.Close()
                    End Using
                End If
            Catch ex As Exception
                mbUserTableExists = False
            End Try
        End If
        If mbPartsTableExists = False Then
            Try
                mbPartsTableExists = tablecreated("PartsTable")
                If mbPartsTableExists Then
                    'create default PartsTable entry

                    Using Connection As New VistaDB.Provider.VistaDBConnection(pconstring)
                        Dim Command As New VistaDB.Provider.VistaDBCommand
                        Try
                            Connection.Open()
                            Command.Connection = Connection
                            With Command

                                .CommandType = CommandType.Text
                                ' addColtoSchema defines this identity with seed 0. getAllParts
                                ' folds a row with PartID 0 into its built-in Default entry
                                ' instead of adding it separately.
                                .CommandText = "Insert into PartsTable(PartName) values('Default')"
                                .ExecuteNonQuery()
                            End With
                        Catch ex As Exception
                        End Try

                        Connection.Close()
                    End Using

                End If
            Catch ex As Exception
                mbPartsTableExists = False
            End Try
        End If
        If mbUserSongPartsExists = False Then
            Try
                ' UserSongParts needs no seed row. It is filled later, one row at a time, by
                ' saveUserSongPart.
                mbUserSongPartsExists = tablecreated("UserSongParts")
            Catch ex As Exception
                mbUserSongPartsExists = False
            End Try
        End If


    End Sub

    ''' <summary>
    ''' Builds the table through the DDA engine. It opens the file at pcurdBase rather than using
    ''' the connection string, in non-exclusive read-write mode. It returns False when opening or
    ''' creating throws.
    ''' </summary>
    Private Function tablecreated(strTableName) As Boolean
        tablecreated = True
        Dim objDDA As VistaDB.DDA.IVistaDBDDA
        ' The DDA object is disposed in the Finally block whether or not creation succeeds.
        objDDA = VistaDB.DDA.VistaDBEngine.Connections.OpenDDA()
        Try
            With objDDA
                Using objDatabase As VistaDB.DDA.IVistaDBDatabase = .OpenDatabase(pcurdBase, VistaDB.VistaDBDatabaseOpenMode.NonexclusiveReadWrite, Nothing)
                    ' Step #1: Set table definition
                    Using ts As VistaDB.DDA.IVistaDBTableSchema = objDatabase.NewTable(strTableName)
                        If addColtoSchema(strTableName, ts) Then
                            ' Step #2: Create table in database
                            Using objTable As VistaDB.DDA.IVistaDBTable = objDatabase.CreateTable(ts, False, False)
                                ' Indexes and defaults are added in a separate step because
                                ' createTableIndex works on the created table object.
                                createTableIndex(strTableName, objTable)
                            End Using
                        Else
                            tablecreated = False
                        End If
                    End Using
                End Using
                tablecreated = True
            End With

        Catch ex As Exception
            tablecreated = False
        Finally
            objDDA.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Defines the columns for one of three known table names. An unknown name returns False, so
    ''' tablecreated skips CreateTable. Every column gets the same four False attribute flags.
    ''' </summary>
    Private Function addColtoSchema(strTableName As String, ts As VistaDB.DDA.IVistaDBTableSchema) As Boolean
        Try
            Select Case strTableName
                Case "UserTable"
                    With ts
                        .AddColumn("userID", VistaDB.VistaDBType.Int)
                        .DefineColumnAttributes("userID", False, False, False, False)
                        ' userID starts at 1 and steps by 1, which leaves 0 free to mean "no user"
                        ' in pUserID.
                        .DefineIdentity("userID", "1", "1")
                        .AddColumn("UserGuid", VistaDB.VistaDBType.NVarChar, 50)
                        .DefineColumnAttributes("UserGuid", False, False, False, False)
                        .AddColumn("PartID", VistaDB.VistaDBType.Int)
                        .DefineColumnAttributes("PartID", False, False, False, False)

                    End With
                    addColtoSchema = True

                Case "PartsTable"
                    With ts
                        .AddColumn("PartID", VistaDB.VistaDBType.Int)
                        .DefineColumnAttributes("PartID", False, False, False, False)
                        ' PartID is seeded at 0 with step 1, unlike userID. The meaning of id 0 in
                        ' the class is handled in getAllParts.
                        .DefineIdentity("PartID", "0", "1")
                        .AddColumn("PartName", VistaDB.VistaDBType.NVarChar, 50)
                        .DefineColumnAttributes("PartName", False, False, False, False)
                    End With
                    addColtoSchema = True

                Case "UserSongParts"
                    With ts
                        ' This table has no identity column. saveUserSongPart's insert-or-update
                        ' keeps one row per user and song, and its plain values() insert depends
                        ' on this column order: userID, SongID, PartID.
                        .AddColumn("userID", VistaDB.VistaDBType.Int)
                        .DefineColumnAttributes("userID", False, False, False, False)
                        .AddColumn("SongID", VistaDB.VistaDBType.Int)
                        .DefineColumnAttributes("SongID", False, False, False, False)
                        .AddColumn("PartID", VistaDB.VistaDBType.Int)
                        .DefineColumnAttributes("PartID", False, False, False, False)

                    End With
                    addColtoSchema = True

                Case Else
                    addColtoSchema = False
                    Exit Function
            End Select
        Catch ex As Exception
            addColtoSchema = False

        End Try


    End Function

    ''' <summary>
    ''' Adds indexes, and one default, once the table exists. Any exception, or an unknown name,
    ''' returns False, though tablecreated does not read the result.
    ''' </summary>
    Private Function createTableIndex(strTableName As String, objTable As VistaDB.DDA.IVistaDBTable) As Boolean
        Try


            Select Case strTableName
                Case "UserTable"
                    With objTable
                        ' Indexes UserGuid to serve the GUID lookup in CreateColumns. PartID gets
                        ' a default of 0 to match the part-0 inserts.
                        .CreateIndex("Primary", "userID", True, True)
                        .CreateDefaultValue("PartID", "0", True, "0")
                        .CreateIndex("ix_userguid", "UserGuid", False, True)
                    End With
                    createTableIndex = True
                Case "PartsTable"
                    objTable.CreateIndex("Primary", "PartID", True, True)
                    createTableIndex = True
                Case "UserSongParts"
                    ' The semicolon joins two columns into one composite index, matching the
                    ' userid and songid filters in getUserSongPart and saveUserSongPart.
                    objTable.CreateIndex("ix_usersongpart", "UserID;SongID", False, True)
                    createTableIndex = True
                Case Else
                    createTableIndex = False
            End Select
        Catch ex As Exception
            createTableIndex = False

        End Try

    End Function

    ''' <summary>
    ''' Returns a 1-based Collection keyed by PartID text and seeded with Default under key "0".
    ''' Rows with PartID above 0 are added in PartName order. A row with PartID 0 or below renames
    ''' the seeded entry instead. For example, rows (0,'Lead') and (2,'Alto') give item 1 'Lead'
    ''' under key "0" and 'Alto' under "2". Connection.Open is outside the Try, so a failure to open
    ''' reaches the caller.
    ''' </summary>
    Private Function getAllParts() As Collection
        Dim Command As New VistaDB.Provider.VistaDBCommand
        Dim prtCol As New Collection
        Dim prt As New PMPart
        prt.PartID = 0
        prt.PMPartName = "Default"
        prtCol.Add(prt, "0")
        Using Connection As New VistaDB.Provider.VistaDBConnection(pconstring)
            Connection.Open()
            Try
                Command.Connection = Connection
                Command.CommandType = CommandType.Text
                Command.CommandText =
                    "Select distinct PartID, PartName from partsTable order by PartName"

                Dim reader As VistaDB.Provider.VistaDBDataReader = Command.ExecuteReader()
                While reader.Read
                    prt = New PMPart
                    prt.PartID = reader.GetInt32(0)
                    prt.PMPartName = reader.GetString(1)
                    ' A positive id becomes its own entry. Id 0 would clash with the seeded key
                    ' "0", so it is merged into prtCol(1) instead.
                    If prt.PartID > 0 Then
                        prtCol.Add(prt, prt.PartID.ToString)
                    Else
                        CType(prtCol(1), PMPart).PMPartName = prt.PMPartName ' replace default
                    End If

                End While

            Catch ex As Exception

            End Try
            Connection.Close()
        End Using

        Return prtCol

    End Function

    ''' <summary>
    ''' Replaces the cached list unconditionally. Calling it after getPartIDfromName inserts a part
    ''' makes PartsCol show the new part.
    ''' </summary>
    Public Sub resetPartsCol()
        pPartsCol = getAllParts()
    End Sub

    ''' <summary>
    ''' Returns -1 when no row exists or the query fails, which keeps "nothing saved" apart from
    ''' part 0, Default. If several rows match, the last one read is returned. Connection.Open is
    ''' outside the Try.
    ''' </summary>
    Public Function getUserSongPart(intSongID As Integer, intUserID As Integer) As Integer
        Dim Command As New VistaDB.Provider.VistaDBCommand
        Dim intPart As Integer = -1

        Using Connection As New VistaDB.Provider.VistaDBConnection(pconstring)
            Connection.Open()
            Try
                Command.Connection = Connection
                Command.CommandType = CommandType.Text
                Command.CommandText =
                    "Select distinct PartID from usersongparts where songid = " & intSongID & " and userid = " & intUserID

                Dim reader As VistaDB.Provider.VistaDBDataReader = Command.ExecuteReader()
                While reader.Read

                    intPart = reader.GetInt32(0)

                End While

            Catch ex As Exception

            End Try
            Connection.Close()
        End Using

        Return intPart

    End Function

    Public Sub saveUserSongPart(intSongID As Integer, intPartID As Integer, intUserID As Integer)
        ' add to usersongpart table, or update the existing entry
        If mbUserTableExists Then

            Dim Command As New VistaDB.Provider.VistaDBCommand
            Using Connection As New VistaDB.Provider.VistaDBConnection(pconstring)
                Connection.Open()
                Try
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    ' One batch reads any existing PartID for the user and song, then inserts a
                    ' new row when none is found or updates the existing one otherwise. When only
                    ' this method writes, there is at most one row per pair. It runs only when the
                    ' UserTable flag is set, and errors are swallowed.
                    Command.CommandText =
                        "declare @existPart Int = (Select PartID from UserSongParts where userID = " & intUserID & " and SongID = " & intSongID & "); IF @existPart is null " &
                        "BEGIN Insert into UserSongParts values(" & intUserID & "," & intSongID & "," & intPartID & "); END " &
                        "ELSE " &
                        "Update UserSongParts set PartID = " & intPartID & " where userID = " & intUserID & " and SongID = " & intSongID & "; "

                    Command.ExecuteNonQuery()

                Catch ex As Exception

                End Try
                Connection.Close()
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Stores the user's default part in userTable. It runs only when the UserSongParts flag is
    ''' set. If no row has this userID, for example 0, the update changes nothing, and errors are
    ''' swallowed.
    ''' </summary>
    Public Sub saveUserPart(intPartID As Integer, intUserID As Integer)
        If mbUserSongPartsExists Then

            Dim Command As New VistaDB.Provider.VistaDBCommand
            Using Connection As New VistaDB.Provider.VistaDBConnection(pconstring)
                Connection.Open()
                Try
                    Command.Connection = Connection
                    Command.CommandType = CommandType.Text
                    Command.CommandText =
                        "Update userTable set PartID = " & intPartID & " where userID = " & intUserID

                    Command.ExecuteNonQuery()

                Catch ex As Exception

                End Try
                Connection.Close()
            End Using
        End If
    End Sub

End Class
