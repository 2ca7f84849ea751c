-- Schema and seed rows of PM5jubaldb.vdb5, the empty song library copied beside the program.
-- The build turns this script into the database file with the sqlite3 command-line tool; the
-- program reaches it through the VistaDB stand-in (stubs/VistaDB), which runs on SQLite.
-- The catalog [database schema] is not stored here: the stand-in creates it on each connection.
--
-- Types are chosen so that Mono.Data.Sqlite returns the .NET types the code expects:
--   INT -> Int32, SMALLINT -> Int16, INTEGER PRIMARY KEY -> Int64 (identity), BIT -> Boolean,
--   DATETIME -> DateTime, NVARCHAR/NTEXT -> String, IMAGE -> Byte().
-- Text columns use COLLATE NOCASE: the code relies on names comparing without case.
-- Identity columns: INTEGER PRIMARY KEY AUTOINCREMENT (values are never reused).
--
-- Tables that receive INSERTs without a column list keep exactly these columns in this order:
--   SongBook, SongTitles, SongImages, SongChordAnnots, BibleLink, TopicLink, UserSongParts,
--   ExportSongIDs.
-- Only Songs and ImportSongs may own columns named songnumber / disableprint, and UserTable,
-- PartsTable and UserSongParts must exist, or dbConClass.CreateColumns starts its upgrade path.
BEGIN;

-- ---------------------------------------------------------------- songs ---------------
CREATE TABLE Songs (
  SongID            INTEGER PRIMARY KEY AUTOINCREMENT,   -- dbConClass.vb:284 (@@IDENTITY after insert in AddSong)
  Melody            NVARCHAR(50)  COLLATE NOCASE,        -- dbConClass.vb:170 (param VistaDBType.Char; xmlIO.vb:957 size 10; value Trim()-ed VistaDBConn.vb:926)
  SongKey           NVARCHAR(50)  COLLATE NOCASE,        -- xmlIO.vb:958
  Minor             BIT     NOT NULL ON CONFLICT REPLACE DEFAULT 0,  -- dbConClass.vb:172 (CType(row("Minor"),Boolean) VistaDBConn.vb:837: no DBNull check; a new song leaves @Minor unset, SongEditor.vb:1097)
  UseImage          BIT     NOT NULL ON CONFLICT REPLACE DEFAULT 0,  -- dbConClass.vb:173 (unset for a new song too; a NULL takes the default)
  SongFile          NTEXT   COLLATE NOCASE,              -- dbConClass.vb:174 (RTF of chord sheet)
  AudioPath         NVARCHAR(500) COLLATE NOCASE,        -- xmlIO.vb:963
  Notes             NVARCHAR(500) COLLATE NOCASE,        -- xmlIO.vb:964 (editDetails.vb:168 cuts to 500)
  FSize             INT     DEFAULT 12,                  -- dbConClass.vb:177 (read as Single VistaDBConn.vb:898, no DBNull check)
  ImgToPage         INT     DEFAULT 0,                   -- dbConClass.vb:178 (packed page counts, VistaDBConn.vb:1277)
  DefaultTitle      NVARCHAR(50)  COLLATE NOCASE,        -- xmlIO.vb:967
  CreateDate        DATETIME,                            -- dbConClass.vb:282 (AddSong insert list)
  Tempo             INT,                                 -- dbConClass.vb:180 (NULL -> 120, VistaDBConn.vb:960)
  Measure           INT,                                 -- dbConClass.vb:181 (NULL -> 4, VistaDBConn.vb:965)
  FirstLine         NVARCHAR(100) COLLATE NOCASE,        -- xmlIO.vb:970
  Author            NVARCHAR(100) COLLATE NOCASE,        -- xmlIO.vb:971 (EditAuthors.vb:274 cuts to 100)
  CopyrightInfo     NVARCHAR(500) COLLATE NOCASE,        -- xmlIO.vb:972
  LyricsFile        NTEXT   COLLATE NOCASE,              -- dbConClass.vb:185 (RTF)
  keyFlat           BIT     DEFAULT 0,                   -- dbConClass.vb:186 (no DBNull check VistaDBConn.vb:840)
  DefaultDisplay    INT     DEFAULT 0,                   -- dbConClass.vb:187 (0 chords,1 music,2 both)
  SongType          INT     DEFAULT 0,                   -- dbConClass.vb:188 (no DBNull check VistaDBConn.vb:983)
  CapoKey           NVARCHAR(50)  COLLATE NOCASE,        -- xmlIO.vb:978
  DisplayCapo       BIT     DEFAULT 0,                   -- dbConClass.vb:190
  TopicList         NVARCHAR(500) COLLATE NOCASE,        -- xmlIO.vb:980 (AFmodule.vb:142 cuts to 500)
  Bibleref          NTEXT   COLLATE NOCASE,              -- dbConClass.vb:192
  SBSong            BIT     DEFAULT 0,                   -- dbConClass.vb:193
  MaintDate         DATETIME,                            -- dbConClass.vb:194
  songGUID          NVARCHAR(50)  COLLATE NOCASE,        -- xmlIO.vb:985 (join key for imports xmlIO.vb:2323)
  publisherID       INT     DEFAULT 0,                   -- dbConClass.vb:196
  PMboxID           INT     DEFAULT 0,                   -- dbConClass.vb:197
  ChordSheet        NTEXT   COLLATE NOCASE,              -- dbConClass.vb:198 (plain text of SongFile; searched AllSongs.vb:384)
  LyricsText        NTEXT   COLLATE NOCASE,              -- dbConClass.vb:199
  CCLINumber        NVARCHAR(20)  COLLATE NOCASE,        -- xmlIO.vb:992 (must be text: DataView LIKE AllSongs.vb:388)
  [Language]        INT     DEFAULT 0,                   -- dbConClass.vb:201 (CType(row("Language").ToString,Integer) VistaDBConn.vb:831)
  DisplayHorizontal BIT     DEFAULT 1,                   -- dbConClass.vb:202
  ppsBoth           SMALLINT DEFAULT 0,                  -- dbConClass.vb:203
  ppsChords         SMALLINT DEFAULT 0,                  -- dbConClass.vb:204
  ppsMusic          SMALLINT DEFAULT 0,                  -- dbConClass.vb:205
  musicKey          NVARCHAR(10)  COLLATE NOCASE,        -- xmlIO.vb:998
  songnumber        NVARCHAR(50)  COLLATE NOCASE NOT NULL DEFAULT '',  -- dbConClass.vb:337 (ALTER TABLE ... DEFAULT ('') NOT NULL)
  disableprint      BIT NOT NULL DEFAULT 0,              -- dbConClass.vb:354
  disableupload     BIT NOT NULL DEFAULT 0               -- dbConClass.vb:354
);
CREATE INDEX ix_Songs_songGUID ON Songs(songGUID);      -- lookups ProcessImport.vb:744

CREATE TABLE SongTitles (            -- positional: "Insert Into SongTitles Select distinct Songs.SongID, ...title" xmlIO.vb:2321
  SongID  INT NOT NULL,                                  -- VistaDBConn.vb:789
  Title   NVARCHAR(50) COLLATE NOCASE                    -- xmlIO.vb:1185 (size 50)
);
CREATE INDEX ix_SongTitles_SongID ON SongTitles(SongID);

CREATE TABLE SongImages (            -- positional 8 values in proc AddSongImage dbConClass.vb:408 (order fixed!)
  SongID        INT NOT NULL,                            -- dbConClass.vb:408
  ImgPath       NVARCHAR(100) COLLATE NOCASE,            -- xmlIO.vb:1098 (relative to Pics folder, may hold a subfolder)
  Posn          SMALLINT,                                -- dbConClass.vb:408 (@Posn SmallInt; 1-based page position)
  imgAnnotation NVARCHAR(100) COLLATE NOCASE,            -- xmlIO.vb:1100 (.xmp file name in Pics\Annotations)
  JumpMark      NVARCHAR(255) COLLATE NOCASE DEFAULT '', -- VistaDBConn.vb:1800 (GetString without IsDBNull)
  JumpMarkType  INT DEFAULT 0,                           -- VistaDBConn.vb:1801
  musicKey      NVARCHAR(10) COLLATE NOCASE,             -- VistaDBConn.vb:1729
  PartID        INT NOT NULL DEFAULT 0                   -- dbConClass.vb:402 (ALTER TABLE songImages ADD PartID Int DEFAULT (0) NOT NULL)
);
CREATE INDEX ix_PartID ON SongImages(PartID);            -- dbConClass.vb:402
CREATE INDEX ix_SongImages_SongID ON SongImages(SongID);

CREATE TABLE SongChordAnnots (       -- positional 3 values VistaDBConn.vb:1577, FullScreenNew2.ScreenMenuAndAnnotationSaving.vb:568
  SongID         INT NOT NULL,                           -- VistaDBConn.vb:1577
  pageNo         INT,                                    -- Song.vb:863 (GetInt32(0) via proc getChordAnnots)
  pageAnnotation NVARCHAR(50) COLLATE NOCASE             -- Song.vb:863 (GetString(1)); xmlIO.vb:1986 size 50
);
CREATE INDEX ix_SongChordAnnots_SongID ON SongChordAnnots(SongID);

CREATE TABLE SongChordLines (        -- only deleted by SongID; columns inferred from ImportChordLines (xmlIO.vb:1648)
  SongID    INT NOT NULL,                                -- xmlIO.vb:2299
  LineNum   INT,                                         -- xmlIO.vb:1651 (inferred)
  ChordLine BIT,                                         -- xmlIO.vb:1652 (inferred)
  LineText  NVARCHAR(5000) COLLATE NOCASE                -- xmlIO.vb:1653 (inferred)
);

-- A "library" is a distinct BookName; a row with SongID 0 keeps an empty library alive.
CREATE TABLE SongBook (              -- positional: "Insert into SongBook values(0,'',name)" VistaDBConn.vb:587
  SongID   INT NOT NULL,                                 -- VistaDBConn.vb:587 (0 = empty-library marker row)
  SongNo   NVARCHAR(50)  COLLATE NOCASE NOT NULL DEFAULT '',  -- Song.vb:1186 (GetString(0), no null check); xmlIO.vb:1736 size 50
  BookName NVARCHAR(100) COLLATE NOCASE NOT NULL         -- NewLibrary.vb:75 (name cut to 100); RTRIM()-ed VistaDBConn.vb:1073
);
CREATE INDEX ix_SongBook_SongID ON SongBook(SongID);
CREATE INDEX ix_SongBook_BookName ON SongBook(BookName);

-- ---------------------------------------------------------------- categories / authors --
CREATE TABLE Topics (
  TopicID INTEGER PRIMARY KEY AUTOINCREMENT,             -- VistaDBConn.vb:777
  Topic   NVARCHAR(50) COLLATE NOCASE NOT NULL           -- NewTopic.vb:82 (cut to 50); CategoryExists VistaDBConn.vb:495
);

CREATE TABLE TopicLink (             -- positional: "Insert into TopicLink select distinct <topicID>, songs.songID" ManageCats2.vb:159
  TopicID INT NOT NULL,                                  -- ManageCats2.vb:159
  SongID  INT NOT NULL                                   -- VistaDBConn.vb:291
);
CREATE INDEX ix_TopicLink_SongID  ON TopicLink(SongID);
CREATE INDEX ix_TopicLink_TopicID ON TopicLink(TopicID);

CREATE TABLE Author (
  AuthorID INTEGER PRIMARY KEY AUTOINCREMENT,            -- ManageAuthors.vb:45
  Forename NVARCHAR(50) COLLATE NOCASE NOT NULL DEFAULT '',  -- ManageAuthors.vb:45 (GetString without null check VistaDBConn.vb:726)
  Surname  NVARCHAR(50) COLLATE NOCASE NOT NULL DEFAULT ''   -- ManageAuthors.vb:45; xmlIO.vb:1268 size 50
);

CREATE TABLE AuthorLink (            -- column order unknown (only named access); AuthorID first by analogy with TopicLink
  AuthorID INT NOT NULL,                                 -- VistaDBConn.vb:270
  SongID   INT NOT NULL                                  -- VistaDBConn.vb:270
);
CREATE INDEX ix_AuthorLink_SongID   ON AuthorLink(SongID);
CREATE INDEX ix_AuthorLink_AuthorID ON AuthorLink(AuthorID);

-- AllAuthors is read positionally (0 AuthorID, 1 AuthorName, 2 Forename, 3 Surname) Song.vb:976-979
-- and by name (typed dataset allAuthors: AuthorID, Authorname, forename, surname; ManageAuthors.Designer.vb:155,165).
-- AuthorName format is a GUESS: NewAuthor.vb:80 completes "Ba" -> "Bach", i.e. the name starts with the surname.
CREATE VIEW AllAuthors AS
  SELECT AuthorID,                                                         -- Song.vb:976
         CASE WHEN Forename IS NULL OR Forename = '' THEN Surname
              ELSE Surname || ', ' || Forename END AS AuthorName,           -- Song.vb:977 / VistaDBConn.vb:765 (order by authorname)
         Forename,                                                         -- Song.vb:978
         Surname                                                           -- Song.vb:979
  FROM Author;

-- ---------------------------------------------------------------- bible -----------------
CREATE TABLE Bible (                 -- reference data, must be seeded (66 books)
  BookID      INTEGER PRIMARY KEY,                       -- VistaDBConn.vb:1172
  BookDesc    NVARCHAR(50) COLLATE NOCASE,               -- VistaDBConn.vb:1172 (English)
  BookDescFr  NVARCHAR(50) COLLATE NOCASE,               -- VistaDBConn.vb:1174 (French)
  BookDescGer NVARCHAR(50) COLLATE NOCASE,               -- VistaDBConn.vb:1176 (German)
  numChapters INT                                        -- AddBible.vb:82 (dRow("NumChapters"))
);

CREATE TABLE BibleLink (             -- positional 6 values "Insert into BibleLink select distinct BookID, SongID, Chapter, Verses, verseFrom, verseTo" xmlIO.vb:2342
  BookID    INT NOT NULL,                                -- VistaDBConn.vb:1504
  SongID    INT NOT NULL,                                -- VistaDBConn.vb:1504
  Chapter   NVARCHAR(10) COLLATE NOCASE,                 -- Song.vb:921 (read with GetString(2) then CInt -> TEXT affinity on purpose)
  Verses    NVARCHAR(50) COLLATE NOCASE NOT NULL DEFAULT '',  -- Song.vb:922 (GetString, no null check); xmlIO.vb:2077 size 50
  verseFrom INT,                                         -- xmlIO.vb:2343
  verseTo   INT                                          -- xmlIO.vb:2343
);
CREATE INDEX ix_BibleLink_SongID ON BibleLink(SongID);

-- ---------------------------------------------------------------- links -----------------
CREATE TABLE LinkIcons (
  iconID      INTEGER PRIMARY KEY AUTOINCREMENT,         -- ProcessImport.vb:160 (count(iconID)); returned by sp_LinkIcons insert LinkIcon.vb:155
  LinkIcon    IMAGE,                                     -- LinkIcon.vb:139 (VistaDBType.Image; Byte() assignLinkIcons.vb:154)
  iconGUID    NVARCHAR(50)  COLLATE NOCASE,              -- ProcessImport.vb:160; xmlIO.vb:1547 size 50
  defaultName NVARCHAR(50)  COLLATE NOCASE,              -- ProcessImport.vb:131; xmlIO.vb:1548 size 50
  defaultURL  NVARCHAR(500) COLLATE NOCASE,              -- ProcessImport.vb:131; xmlIO.vb:1549 size 500
  CanAssign   BIT DEFAULT 1                              -- ProcessImport.vb:131 (CBool Song.vb:1118)
);
CREATE INDEX ix_LinkIcons_iconGUID ON LinkIcons(iconGUID);

CREATE TABLE SongLinks (             -- getSongLinks must return IconID in column 2 (Song.vb:1113 row(2))
  LinkID   INTEGER PRIMARY KEY AUTOINCREMENT,            -- Song.vb:1114
  SongID   INT NOT NULL,                                 -- VistaDBConn.vb:1553
  IconID   INT NOT NULL,                                 -- VistaDBConn.vb:1553
  LinkName NVARCHAR(500) COLLATE NOCASE,                 -- VistaDBConn.vb:1553; xmlIO.vb:1461 size 500
  LinkURL  NVARCHAR(500) COLLATE NOCASE,                 -- VistaDBConn.vb:1553 (xmlIO.vb:1462 says 20, surely too short)
  CanEdit  BIT DEFAULT 1                                 -- VistaDBConn.vb:1553
);
CREATE INDEX ix_SongLinks_SongID ON SongLinks(SongID);

-- ---------------------------------------------------------------- playlists -------------
CREATE TABLE Playlists (
  PLID       INTEGER PRIMARY KEY AUTOINCREMENT,          -- AllSongs.vb:639 (SET @Identity = @@IDENTITY)
  PLName     NVARCHAR(30) COLLATE NOCASE,                -- AllSongs.vb:638 (name cut to 30 AllSongs.vb:621); xmlIO.vb:2534 size 30
  CreateDate DATETIME,                                   -- AllSongs.vb:638
  MaintDate  DATETIME                                    -- AllSongs.vb:638
);

CREATE TABLE PlaylistDetails (       -- SavedPLs.vb:102 deletes only the Playlists row -> cascade assumed
  PLID           INT NOT NULL,                           -- Playlist.vb:104 (details go with their playlist: trigger below, SavedPLs.vb:102)
  SongID         INT,                                    -- Playlist.vb:104
  SongKey        NVARCHAR(50) COLLATE NOCASE,            -- Playlist.vb:104
  UseImage       BIT,                                    -- Playlist.vb:105
  Notes          NVARCHAR(500) COLLATE NOCASE,           -- Playlist.vb:105
  FSize          INT,                                    -- Playlist.vb:105 (AllSongs.vb:752)
  ImgToPage      INT,                                    -- Playlist.vb:105
  CreateDate     DATETIME,                               -- Playlist.vb:105
  LyricsFile     NTEXT COLLATE NOCASE,                   -- Playlist.vb:105
  DefaultDisplay INT,                                    -- Playlist.vb:105 (AllSongs.vb:742)
  SongType       INT,                                    -- Playlist.vb:105
  Background     NVARCHAR(50) COLLATE NOCASE,            -- Playlist.vb:105 (xmlIO.vb:2526 size 50)
  posn           INT,                                    -- Playlist.vb:105 (ORDER BY posn AllSongs.vb:714)
  PowerPointPath NVARCHAR(500) COLLATE NOCASE,           -- Playlist.vb:106 (xmlIO.vb:2528 size 500)
  SongFile       NTEXT COLLATE NOCASE,                   -- Playlist.vb:106
  keyFlat        BIT,                                    -- Playlist.vb:106 (AllSongs.vb:757)
  Title          NVARCHAR(50) COLLATE NOCASE,            -- Playlist.vb:106 (AllSongs.vb:741)
  TransVal       INT,                                    -- Playlist.vb:106 (AllSongs.vb:753)
  CapoKey        NVARCHAR(50) COLLATE NOCASE,            -- Playlist.vb:106 (PMBoxIntegrationAF.LoadAndGrids.vb:421 tests IS NULL)
  DisplayCapo    BIT,                                    -- Playlist.vb:106 (AllSongs.vb:755)
  TopicList      NVARCHAR(500) COLLATE NOCASE,           -- Playlist.vb:107
  Bibleref       NTEXT COLLATE NOCASE,                   -- Playlist.vb:107
  SBSong         BIT,                                    -- Playlist.vb:107
  MaintDate      DATETIME,                               -- Playlist.vb:107
  songGUID       NVARCHAR(50) COLLATE NOCASE,            -- Playlist.vb:107
  publisherID    INT,                                    -- Playlist.vb:107
  PMboxID        INT,                                    -- Playlist.vb:107
  ChordSheet     NTEXT COLLATE NOCASE,                   -- Playlist.vb:107
  LyricsText     NTEXT COLLATE NOCASE                    -- Playlist.vb:107
);
CREATE INDEX ix_PlaylistDetails_PLID   ON PlaylistDetails(PLID);
CREATE INDEX ix_PlaylistDetails_SongID ON PlaylistDetails(SongID);

-- ---------------------------------------------------------------- usage / maintenance ---
-- Only SongID is named in SQL (AllSongs.vb:1963); the rest is a guess at what proc AddToStats
-- (@SongID, @Usage) writes. Usage: 0 music, 1 chords, 2 printed lyrics (VistaDBConn.vb:353-365, 465).
CREATE TABLE [Statistics] (
  SongID    INT NOT NULL,                                -- AllSongs.vb:1963
  UsageType INT NOT NULL,                                -- VistaDBConn.vb:345 (@Usage, name guessed)
  UsageDate DATETIME                                     -- VistaDBConn.vb:340 (guessed: time stamp written by proc AddToStats)
);
CREATE INDEX ix_Statistics_SongID ON [Statistics](SongID);

CREATE TABLE SYSTEM_MAINTENANCE (    -- exactly one row expected (LastPackDate inserts it when missing VistaDBConn.vb:190)
  LastPacked DATETIME,                                   -- VistaDBConn.vb:174 (GetDateTime(0) VistaDBConn.vb:181)
  LastBackup DATETIME                                    -- VistaDBConn.vb:208
);

-- Read only from the copy beside the executable (VistaDBConn.vb:1114), never from the user's copy.
CREATE TABLE countrycodes (
  countryname NVARCHAR(100) COLLATE NOCASE,              -- VistaDBConn.vb:1119 (must contain 'UNITED KINGDOM' Activation.vb:180)
  countrycode NVARCHAR(10)  COLLATE NOCASE               -- VistaDBConn.vb:1119 (Collection key -> must be unique)
);

-- ---------------------------------------------------------------- users / parts ---------
-- Normally created through DDA by dbConClass.tablecreated (dbConClass.vb:569-680); shipping them in
-- the seed avoids that path. Names must match exactly (TableExists compares name = 'UserTable').
CREATE TABLE UserTable (
  userID   INTEGER PRIMARY KEY AUTOINCREMENT,            -- dbConClass.vb:601 (identity seed 1 step 1 dbConClass.vb:604)
  UserGuid NVARCHAR(50) COLLATE NOCASE NOT NULL,         -- dbConClass.vb:605
  PartID   INT NOT NULL DEFAULT 0                        -- dbConClass.vb:607 (default value dbConClass.vb:658)
);
CREATE UNIQUE INDEX ix_userguid ON UserTable(UserGuid); -- dbConClass.vb:660

CREATE TABLE PartsTable (
  PartID   INTEGER PRIMARY KEY AUTOINCREMENT,            -- dbConClass.vb:615 (identity seed 0 dbConClass.vb:619 -> 'Default' gets 0)
  PartName NVARCHAR(50) COLLATE NOCASE NOT NULL          -- dbConClass.vb:620
);

CREATE TABLE UserSongParts (         -- positional: "Insert into UserSongParts values(user,song,part)" dbConClass.vb:781
  userID INT NOT NULL,                                   -- dbConClass.vb:627
  SongID INT NOT NULL,                                   -- dbConClass.vb:629
  PartID INT NOT NULL                                    -- dbConClass.vb:631
);
CREATE UNIQUE INDEX ix_usersongpart ON UserSongParts(userID, SongID);   -- dbConClass.vb:670

-- ---------------------------------------------------------------- export selection ------
CREATE TABLE ExportSongIDs (         -- positional: "Insert into ExportSongIDs values(@SongID, @Title)" Export.vb:82
  SongID INT,                                            -- Export.vb:83
  Title  NVARCHAR(50) COLLATE NOCASE                     -- Export.vb:84
);

-- ---------------------------------------------------------------- import staging --------
-- Emptied by VistaDBConn.clearImportTables (VistaDBConn.vb:33-37), filled by xmlIO.getXML* .
CREATE TABLE ImportSongIDs (         -- never filled in present code; only tested by IF EXISTS xmlIO.vb:952
  SongID INT                                             -- xmlIO.vb:952
);

CREATE TABLE ImportSongs (           -- same columns as Songs, but SongID is the file's id (explicitly inserted xmlIO.vb:950), no identity
  SongID            INT,                                 -- xmlIO.vb:950
  Melody            NVARCHAR(50)  COLLATE NOCASE,        -- xmlIO.vb:957
  SongKey           NVARCHAR(50)  COLLATE NOCASE,        -- xmlIO.vb:958
  Minor             BIT DEFAULT 0,                       -- xmlIO.vb:959
  UseImage          BIT DEFAULT 0,                       -- xmlIO.vb:960
  SongFile          NTEXT COLLATE NOCASE,                -- xmlIO.vb:961
  AudioPath         NVARCHAR(500) COLLATE NOCASE,        -- xmlIO.vb:963
  Notes             NVARCHAR(500) COLLATE NOCASE,        -- xmlIO.vb:964
  FSize             INT,                                 -- xmlIO.vb:965
  ImgToPage         INT DEFAULT 0,                       -- xmlIO.vb:966
  DefaultTitle      NVARCHAR(50)  COLLATE NOCASE,        -- xmlIO.vb:967
  CreateDate        DATETIME,                            -- xmlIO.vb:950 (GETDATE())
  Tempo             INT,                                 -- xmlIO.vb:968
  Measure           INT,                                 -- xmlIO.vb:969
  FirstLine         NVARCHAR(100) COLLATE NOCASE,        -- xmlIO.vb:970
  Author            NVARCHAR(100) COLLATE NOCASE,        -- xmlIO.vb:971
  CopyrightInfo     NVARCHAR(500) COLLATE NOCASE,        -- xmlIO.vb:972
  LyricsFile        NTEXT COLLATE NOCASE,                -- xmlIO.vb:973
  keyFlat           BIT,                                 -- xmlIO.vb:975 (NULL -> 1 xmlIO.vb:2251)
  DefaultDisplay    INT,                                 -- xmlIO.vb:976
  SongType          INT DEFAULT 0,                       -- xmlIO.vb:977
  CapoKey           NVARCHAR(50)  COLLATE NOCASE,        -- xmlIO.vb:978
  DisplayCapo       BIT,                                 -- xmlIO.vb:979
  TopicList         NVARCHAR(500) COLLATE NOCASE,        -- xmlIO.vb:980
  Bibleref          NTEXT COLLATE NOCASE,                -- xmlIO.vb:981
  SBSong            BIT DEFAULT 0,                       -- xmlIO.vb:983
  MaintDate         DATETIME,                            -- xmlIO.vb:984 (param has no SourceColumn -> always NULL)
  songGUID          NVARCHAR(50)  COLLATE NOCASE,        -- xmlIO.vb:985
  publisherID       INT,                                 -- xmlIO.vb:986
  PMboxID           INT,                                 -- xmlIO.vb:987
  ChordSheet        NTEXT COLLATE NOCASE,                -- xmlIO.vb:988
  LyricsText        NTEXT COLLATE NOCASE,                -- xmlIO.vb:990
  CCLINumber        NVARCHAR(20)  COLLATE NOCASE,        -- xmlIO.vb:992
  [Language]        INT DEFAULT 0,                       -- xmlIO.vb:993
  DisplayHorizontal BIT DEFAULT 1,                       -- xmlIO.vb:994
  ppsBoth           SMALLINT DEFAULT 0,                  -- xmlIO.vb:995
  ppsChords         SMALLINT DEFAULT 0,                  -- xmlIO.vb:996 (not in the INSERT list xmlIO.vb:950 -> default must be 0 for xmlIO.vb:2216)
  ppsMusic          SMALLINT DEFAULT 0,                  -- xmlIO.vb:997
  musicKey          NVARCHAR(10)  COLLATE NOCASE,        -- xmlIO.vb:998
  songnumber        NVARCHAR(50)  COLLATE NOCASE NOT NULL DEFAULT '',  -- dbConClass.vb:341
  disableprint      BIT NOT NULL DEFAULT 0,              -- dbConClass.vb:358
  disableupload     BIT NOT NULL DEFAULT 0               -- dbConClass.vb:358
);

CREATE TABLE ImportSongTitles (
  SongID INT,                                            -- xmlIO.vb:1181
  Title  NVARCHAR(50) COLLATE NOCASE                     -- xmlIO.vb:1185
);

CREATE TABLE ImportSongImages (
  SongID        INT,                                     -- xmlIO.vb:1093
  ImgPath       NVARCHAR(100) COLLATE NOCASE,            -- xmlIO.vb:1098
  Posn          INT,                                     -- xmlIO.vb:1099
  imgAnnotation NVARCHAR(100) COLLATE NOCASE,            -- xmlIO.vb:1100
  JumpMark      NVARCHAR(255) COLLATE NOCASE,            -- xmlIO.vb:1101
  JumpMarkType  INT,                                     -- xmlIO.vb:1102
  musicKey      NVARCHAR(10) COLLATE NOCASE              -- xmlIO.vb:1103
);

CREATE TABLE ImportSongChordAnnots (
  SongID         INT,                                    -- xmlIO.vb:1981
  pageNo         INT,                                    -- xmlIO.vb:1985 (param declared NVarChar there)
  pageAnnotation NVARCHAR(50) COLLATE NOCASE             -- xmlIO.vb:1986
);

CREATE TABLE ImportTopics (
  SongID INT,                                            -- xmlIO.vb:1346
  Topic  NVARCHAR(50) COLLATE NOCASE                     -- xmlIO.vb:1350
);

CREATE TABLE ImportAuthors (
  SongID   INT,                                          -- xmlIO.vb:1264
  Surname  NVARCHAR(50) COLLATE NOCASE,                  -- xmlIO.vb:1268
  Forename NVARCHAR(50) COLLATE NOCASE                   -- xmlIO.vb:1269
);

CREATE TABLE ImportBibleLink (
  BookID    INT,                                         -- xmlIO.vb:2074
  SongID    INT,                                         -- xmlIO.vb:2075
  Chapter   NVARCHAR(10) COLLATE NOCASE,                 -- xmlIO.vb:2076 (param Int; kept TEXT like BibleLink)
  Verses    NVARCHAR(50) COLLATE NOCASE,                 -- xmlIO.vb:2077
  verseFrom INT,                                         -- xmlIO.vb:2078
  verseTo   INT                                          -- xmlIO.vb:2079
);

CREATE TABLE ImportChordLines (
  SongID    INT,                                         -- xmlIO.vb:1650
  LineNum   INT,                                         -- xmlIO.vb:1651
  ChordLine BIT,                                         -- xmlIO.vb:1652
  LineText  NVARCHAR(5000) COLLATE NOCASE                -- xmlIO.vb:1653
);

CREATE TABLE ImportSongLinks (
  LinkID   INT,                                          -- xmlIO.vb:1458
  SongID   INT,                                          -- xmlIO.vb:1459
  IconID   INT,                                          -- xmlIO.vb:1460
  LinkName NVARCHAR(500) COLLATE NOCASE,                 -- xmlIO.vb:1461
  LinkURL  NVARCHAR(500) COLLATE NOCASE,                 -- xmlIO.vb:1462
  CanEdit  BIT                                           -- xmlIO.vb:1463
);

CREATE TABLE ImportLinkIcons (
  iconID      INT,                                       -- xmlIO.vb:1544
  LinkIcon    IMAGE,                                     -- xmlIO.vb:1545
  iconGUID    NVARCHAR(50)  COLLATE NOCASE,              -- xmlIO.vb:1547
  defaultName NVARCHAR(50)  COLLATE NOCASE,              -- xmlIO.vb:1548
  defaultURL  NVARCHAR(500) COLLATE NOCASE,              -- xmlIO.vb:1549
  CanAssign   BIT                                        -- xmlIO.vb:1550
);

CREATE TABLE ImportPlaylist (
  PLID           INT,                                    -- xmlIO.vb:2515
  SongID         INT,                                    -- xmlIO.vb:2516
  SongKey        NVARCHAR(50)  COLLATE NOCASE,           -- xmlIO.vb:2517
  UseImage       BIT,                                    -- xmlIO.vb:2518
  Notes          NVARCHAR(500) COLLATE NOCASE,           -- xmlIO.vb:2519
  FSize          INT,                                    -- xmlIO.vb:2520
  ImgToPage      INT,                                    -- xmlIO.vb:2521
  CreateDate     DATETIME,                               -- xmlIO.vb:2513 (GETDATE())
  LyricsFile     NTEXT COLLATE NOCASE,                   -- xmlIO.vb:2522
  DefaultDisplay INT,                                    -- xmlIO.vb:2524
  SongType       INT,                                    -- xmlIO.vb:2525
  Background     NVARCHAR(50)  COLLATE NOCASE,           -- xmlIO.vb:2526
  posn           INT,                                    -- xmlIO.vb:2527
  PowerPointPath NVARCHAR(500) COLLATE NOCASE,           -- xmlIO.vb:2528
  SongFile       NTEXT COLLATE NOCASE,                   -- xmlIO.vb:2529
  keyFlat        BIT,                                    -- xmlIO.vb:2531
  Title          NVARCHAR(50)  COLLATE NOCASE,           -- xmlIO.vb:2532
  TransVal       INT,                                    -- xmlIO.vb:2533
  PLName         NVARCHAR(30)  COLLATE NOCASE,           -- xmlIO.vb:2534
  CapoKey        NVARCHAR(50)  COLLATE NOCASE,           -- xmlIO.vb:2535
  DisplayCapo    BIT,                                    -- xmlIO.vb:2536
  TopicList      NVARCHAR(500) COLLATE NOCASE,           -- xmlIO.vb:2537
  Bibleref       NTEXT COLLATE NOCASE,                   -- xmlIO.vb:2538
  SBSong         BIT,                                    -- xmlIO.vb:2540
  MaintDate      DATETIME,                               -- xmlIO.vb:2541 (no SourceColumn -> NULL)
  SongGUID       NVARCHAR(50)  COLLATE NOCASE,           -- xmlIO.vb:2542
  publisherID    INT,                                    -- xmlIO.vb:2543
  PMboxID        INT                                     -- xmlIO.vb:2544
);


-- Playlist details go with their playlist (SavedPLs.vb:102 deletes only the Playlists row).
CREATE TRIGGER Playlists_delete AFTER DELETE ON Playlists
BEGIN
  DELETE FROM PlaylistDetails WHERE PLID = old.PLID;
END;

-- =====================================================================================
-- Stored procedures. The VistaDB stand-in (stubs/VistaDB) runs a procedure called with
-- CommandType.StoredProcedure from this table: Params is the T-SQL parameter list (defaults
-- with "= value", outputs marked OUT) and Body the T-SQL text, run through its translator.
-- ALTER PROCEDURE (dbConClass.vb:267, 277, 408) replaces a row. Names match without case.
-- AddSong, UpdateSong and AddSongImage are the bodies dbConClass.vb holds; the others are
-- written from what their callers expect.
-- =====================================================================================
CREATE TABLE StoredProcedures (Name NVARCHAR(128) COLLATE NOCASE PRIMARY KEY, Params NTEXT, Body NTEXT);

INSERT INTO StoredProcedures(Name, Params, Body) VALUES('AddSong',
'@Melody Char, @SongKey NVarChar, @Minor Bit,@UseImage Bit,@SongFile NVarChar(MAX),@AudioPath NVarChar,@Notes NVarChar,@FSize Int,@ImgtoPage Int,@DefaultTitle NVarChar,@Tempo Int,@Measure Int,@FirstLine NVarChar,@Author NVarChar,@CopyrightInfo NVarChar,@LyricsFile NVarChar(MAX),@keyFlat Bit,@DefaultDisplay Int,@SongType Int,@CapoKey NVarChar,@DisplayCapo Bit,@TopicList NVarChar,@Bibleref NVarChar(MAX),@SBSong Bit,@MaintDate DateTime,@songGuid NVarChar,@publisherID Int,@PMboxID Int,@ChordSheet NVarChar(MAX),@LyricsText NVarChar(MAX),@CCLINumber NVarChar,@Language Int,@DisplayHorizontal Bit,@ppsBoth SmallInt,@ppsChords SmallInt,@ppsMusic SmallInt,@musicKey NVarChar,@songnumber NVarChar = '''',@disableprint Bit = 0,@disableupload Bit = 0,@CreateDate datetime,@Identity Int OUT',
'BEGIN DECLARE @myid uniqueidentifier = NEWID();if @songGuid is null BEGIN SET @songGuid = CAST(@myid as nvarchar) END Insert Into Songs(Melody, SongKey, Minor, UseImage, SongFile, AudioPath, Notes, FSize, ImgToPage, DefaultTitle, CreateDate, Tempo, Measure, FirstLine, Author, CopyrightInfo, LyricsFile, keyFlat, DefaultDisplay, SongType, CapoKey, DisplayCapo, TopicList, Bibleref, SBSong, MaintDate, songGuid, publisherID, PMboxID, ChordSheet, LyricsText, CCLINumber, [Language], DisplayHorizontal, ppsBoth, ppsChords, ppsMusic,musicKey,songnumber,disableprint,disableupload) values(@Melody, @SongKey, @Minor, @UseImage, @SongFile, @AudioPath, @Notes, @FSize, @ImgToPage, @DefaultTitle, @CreateDate, @Tempo, @Measure, @FirstLine, @Author, @CopyrightInfo, @LyricsFile, @keyFlat, @DefaultDisplay, @SongType, @CapoKey, @DisplayCapo, @TopicList, @Bibleref,@SBSong,@MaintDate, @songGuid, @publisherID, @PMboxID, @ChordSheet, @LyricsText, @CCLINumber, @Language, @DisplayHorizontal, @ppsBoth, @ppsChords, @ppsMusic, @musicKey, @songnumber, @disableprint, @disableupload); SET @Identity = @@IDENTITY; END');

INSERT INTO StoredProcedures(Name, Params, Body) VALUES('UpdateSong',
'@SongID Int, @Melody Char, @SongKey NVarChar, @Minor Bit,@UseImage Bit,@SongFile NVarChar(MAX),@AudioPath NVarChar,@Notes NVarChar,@FSize Int,@ImgtoPage Int,@DefaultTitle NVarChar,@Tempo Int,@Measure Int,@FirstLine NVarChar,@Author NVarChar,@CopyrightInfo NVarChar,@LyricsFile NVarChar(MAX),@keyFlat Bit,@DefaultDisplay Int,@SongType Int,@CapoKey NVarChar,@DisplayCapo Bit,@TopicList NVarChar,@Bibleref NVarChar(MAX),@SBSong Bit,@MaintDate DateTime,@songGuid NVarChar,@publisherID Int,@PMboxID Int,@ChordSheet NVarChar(MAX),@LyricsText NVarChar(MAX),@CCLINumber NVarChar,@Language Int,@DisplayHorizontal Bit,@ppsBoth SmallInt,@ppsChords SmallInt,@ppsMusic SmallInt,@musicKey NVarChar,@songnumber NVarChar = '''',@disableprint Bit = 0,@disableupload Bit = 0',
'BEGIN Update Songs set Melody = @Melody, SongKey = @SongKey, Minor = @Minor, UseImage = @UseImage, SongFile = @SongFile, AudioPath = @AudioPath, Notes = @Notes, FSize = @FSize, ImgToPage = @ImgTopage, DefaultTitle = @DefaultTitle, Tempo = @Tempo, Measure = @Measure, FirstLine = @FirstLine, Author = @Author, CopyrightInfo = @CopyrightInfo, LyricsFile = @LyricsFile,keyFlat = @keyFlat, DefaultDisplay = @DefaultDisplay, SongType = @SongType, CapoKey = @CapoKey, DisplayCapo = @DisplayCapo, TopicList = @TopicList, Bibleref = @Bibleref, SBSong = @SBSong, MaintDate = @MaintDate,ChordSheet = @ChordSheet, LyricsText = @LyricsText, CCLINumber = @CCLINumber, [Language] = @Language, DisplayHorizontal = @DisplayHorizontal, ppsBoth = @ppsBoth, ppsMusic = @ppsMusic, ppsChords = @ppsChords, musicKey = @musicKey, songnumber = @songnumber, disableprint = @disableprint, disableupload = @disableupload WHERE SongID = @SongID END');

INSERT INTO StoredProcedures(Name, Params, Body) VALUES('AddSongImage',
'@SongID Int, @ImgPath NVarChar, @Posn SmallInt, @imgAnnot NVarChar, @JumpMark NVarChar, @JumpMarkType Int, @musicKey NVarChar, @PartID Int = 0',
'BEGIN INSERT INTO SongImages values(@SongID, @ImgPath, @Posn, @imgAnnot, @JumpMark, @JumpMarkType, @musicKey, @PartID) END');

-- usage 0 music, 1 chords, 2 printed lyrics (VistaDBConn.vb:340-366, 453-466)
INSERT INTO StoredProcedures(Name, Params, Body) VALUES('AddToStats',
'@SongID Int, @Usage Int',
'INSERT INTO [Statistics](SongID, UsageType, UsageDate) VALUES(@SongID, @Usage, GETDATE())');

INSERT INTO StoredProcedures(Name, Params, Body) VALUES('UpdateLyrics',
'@SongID Int, @LyricsFile NText',
'UPDATE Songs SET LyricsFile = @LyricsFile WHERE SongID = @SongID');

-- find or create; @Identity is the topic's ID (VistaDBConn.vb:1425, xmlIO.vb:2405)
INSERT INTO StoredProcedures(Name, Params, Body) VALUES('AddTopic',
'@Topic NVarChar, @Identity Int OUT',
'DECLARE @id Int SELECT @id = TopicID FROM Topics WHERE Topic = @Topic; IF @id IS NULL BEGIN INSERT INTO Topics(Topic) VALUES(@Topic); SET @id = @@IDENTITY; END SET @Identity = @id;');

INSERT INTO StoredProcedures(Name, Params, Body) VALUES('AddSongTopic',
'@SongID Int, @TopicID Int',
'IF NOT EXISTS(SELECT SongID FROM TopicLink WHERE SongID = @SongID AND TopicID = @TopicID) INSERT INTO TopicLink(TopicID, SongID) VALUES(@TopicID, @SongID)');

-- find or create; @Identity is the author's ID (xmlIO.vb:2372, ManageAuthors.vb:23)
INSERT INTO StoredProcedures(Name, Params, Body) VALUES('AddAuthor',
'@Surname NVarChar, @Forename NVarChar, @Identity Int OUT',
'DECLARE @id Int SELECT @id = AuthorID FROM Author WHERE Surname = COALESCE(@Surname, '''') AND Forename = COALESCE(@Forename, ''''); IF @id IS NULL BEGIN INSERT INTO Author(Surname, Forename) VALUES(COALESCE(@Surname, ''''), COALESCE(@Forename, '''')); SET @id = @@IDENTITY; END SET @Identity = @id;');

INSERT INTO StoredProcedures(Name, Params, Body) VALUES('AddSongAuthor',
'@AuthorID Int, @SongID Int',
'IF NOT EXISTS(SELECT SongID FROM AuthorLink WHERE SongID = @SongID AND AuthorID = @AuthorID) INSERT INTO AuthorLink(AuthorID, SongID) VALUES(@AuthorID, @SongID)');

INSERT INTO StoredProcedures(Name, Params, Body) VALUES('AddSongTitle',
'@SongID Int, @Title NVarChar',
'INSERT INTO SongTitles(SongID, Title) VALUES(@SongID, @Title)');

INSERT INTO StoredProcedures(Name, Params, Body) VALUES('getSongTitles',
'@SongID Int',
'SELECT Title FROM SongTitles WHERE SongID = @SongID');

INSERT INTO StoredProcedures(Name, Params, Body) VALUES('getChordAnnots',
'@SongID Int',
'SELECT pageNo, pageAnnotation FROM SongChordAnnots WHERE SongID = @SongID ORDER BY pageNo');

INSERT INTO StoredProcedures(Name, Params, Body) VALUES('getSongTopics',
'@SongID Int',
'SELECT Topics.TopicID, Topics.Topic FROM Topics INNER JOIN TopicLink ON Topics.TopicID = TopicLink.TopicID WHERE TopicLink.SongID = @SongID ORDER BY Topics.Topic');

-- IconID must be column 2 (Song.vb:1113)
INSERT INTO StoredProcedures(Name, Params, Body) VALUES('getSongLinks',
'@songID Int',
'SELECT SongLinks.LinkID, SongLinks.SongID, SongLinks.IconID, SongLinks.LinkName, SongLinks.LinkURL, SongLinks.CanEdit, LinkIcons.LinkIcon, LinkIcons.iconGUID, LinkIcons.defaultName, LinkIcons.defaultURL, LinkIcons.CanAssign FROM SongLinks INNER JOIN LinkIcons ON SongLinks.IconID = LinkIcons.iconID WHERE SongLinks.SongID = @songID ORDER BY SongLinks.LinkID');

-- actions used: select (assignLinkIcons.vb:127), insert (LinkIcon.vb:123); update and updateicon (LinkIcon.vb:159)
INSERT INTO StoredProcedures(Name, Params, Body) VALUES('sp_LinkIcons',
'@pvchAction NVarChar, @iconID Int, @LinkIcon Image, @iconGUID NVarChar, @name NVarChar, @url NVarChar, @CanAssign Bit, @IDENTITY Int OUT',
'IF @pvchAction = ''select'' SELECT iconID, LinkIcon, iconGUID, defaultName, defaultURL, CanAssign FROM LinkIcons ORDER BY iconID
ELSE IF @pvchAction = ''insert'' BEGIN INSERT INTO LinkIcons(LinkIcon, iconGUID, defaultName, defaultURL, CanAssign) VALUES(@LinkIcon, @iconGUID, @name, @url, @CanAssign); SET @IDENTITY = @@IDENTITY; END
ELSE IF @pvchAction = ''update'' UPDATE LinkIcons SET iconGUID = @iconGUID, defaultName = @name, defaultURL = @url, CanAssign = @CanAssign WHERE iconID = @iconID
ELSE IF @pvchAction = ''updateicon'' UPDATE LinkIcons SET LinkIcon = @LinkIcon WHERE iconID = @iconID');

-- actions used: insert (LinkIcon.vb:185, EditLinks.vb:250); delete (handled there)
INSERT INTO StoredProcedures(Name, Params, Body) VALUES('sp_SongLinks',
'@pvchAction NVarChar, @LinkID Int, @SongID Int, @iconID Int, @LinkName NVarChar, @LinkURL NVarChar, @CanEdit Bit, @IDENTITY Int OUT',
'IF @pvchAction = ''insert'' BEGIN INSERT INTO SongLinks(SongID, IconID, LinkName, LinkURL, CanEdit) VALUES(@SongID, @iconID, @LinkName, @LinkURL, @CanEdit); SET @IDENTITY = @@IDENTITY; END
ELSE IF @pvchAction = ''delete'' DELETE FROM SongLinks WHERE LinkID = @LinkID');

-- =====================================================================================
-- Rows a fresh database needs.
-- =====================================================================================
INSERT INTO PartsTable(PartID, PartName) VALUES (0, 'Default');   -- dbConClass.vb:540; identity seed 0 dbConClass.vb:619, next is 1
INSERT INTO SYSTEM_MAINTENANCE(LastPacked, LastBackup) VALUES (NULL, NULL);  -- one row (VistaDBConn.vb:174-227)

-- Bible books: BookID is the display order (VistaDBConn.vb:1172); English, French and German
-- names (VistaDBConn.vb:1172-1176) and chapter counts (AddBible.vb:81-83).
-- The 66 books of the Protestant canon, BookID 1..66 in canonical order.
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(1,'Genesis','Genèse','1. Mose',50);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(2,'Exodus','Exode','2. Mose',40);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(3,'Leviticus','Lévitique','3. Mose',27);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(4,'Numbers','Nombres','4. Mose',36);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(5,'Deuteronomy','Deutéronome','5. Mose',34);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(6,'Joshua','Josué','Josua',24);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(7,'Judges','Juges','Richter',21);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(8,'Ruth','Ruth','Rut',4);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(9,'1 Samuel','1 Samuel','1. Samuel',31);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(10,'2 Samuel','2 Samuel','2. Samuel',24);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(11,'1 Kings','1 Rois','1. Könige',22);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(12,'2 Kings','2 Rois','2. Könige',25);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(13,'1 Chronicles','1 Chroniques','1. Chronik',29);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(14,'2 Chronicles','2 Chroniques','2. Chronik',36);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(15,'Ezra','Esdras','Esra',10);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(16,'Nehemiah','Néhémie','Nehemia',13);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(17,'Esther','Esther','Ester',10);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(18,'Job','Job','Hiob',42);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(19,'Psalms','Psaumes','Psalmen',150);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(20,'Proverbs','Proverbes','Sprüche',31);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(21,'Ecclesiastes','Ecclésiaste','Prediger',12);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(22,'Song of Solomon','Cantique des cantiques','Hoheslied',8);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(23,'Isaiah','Ésaïe','Jesaja',66);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(24,'Jeremiah','Jérémie','Jeremia',52);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(25,'Lamentations','Lamentations','Klagelieder',5);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(26,'Ezekiel','Ézéchiel','Hesekiel',48);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(27,'Daniel','Daniel','Daniel',12);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(28,'Hosea','Osée','Hosea',14);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(29,'Joel','Joël','Joel',3);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(30,'Amos','Amos','Amos',9);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(31,'Obadiah','Abdias','Obadja',1);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(32,'Jonah','Jonas','Jona',4);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(33,'Micah','Michée','Micha',7);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(34,'Nahum','Nahum','Nahum',3);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(35,'Habakkuk','Habacuc','Habakuk',3);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(36,'Zephaniah','Sophonie','Zefanja',3);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(37,'Haggai','Aggée','Haggai',2);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(38,'Zechariah','Zacharie','Sacharja',14);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(39,'Malachi','Malachie','Maleachi',4);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(40,'Matthew','Matthieu','Matthäus',28);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(41,'Mark','Marc','Markus',16);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(42,'Luke','Luc','Lukas',24);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(43,'John','Jean','Johannes',21);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(44,'Acts','Actes','Apostelgeschichte',28);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(45,'Romans','Romains','Römer',16);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(46,'1 Corinthians','1 Corinthiens','1. Korinther',16);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(47,'2 Corinthians','2 Corinthiens','2. Korinther',13);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(48,'Galatians','Galates','Galater',6);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(49,'Ephesians','Éphésiens','Epheser',6);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(50,'Philippians','Philippiens','Philipper',4);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(51,'Colossians','Colossiens','Kolosser',4);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(52,'1 Thessalonians','1 Thessaloniciens','1. Thessalonicher',5);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(53,'2 Thessalonians','2 Thessaloniciens','2. Thessalonicher',3);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(54,'1 Timothy','1 Timothée','1. Timotheus',6);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(55,'2 Timothy','2 Timothée','2. Timotheus',4);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(56,'Titus','Tite','Titus',3);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(57,'Philemon','Philémon','Philemon',1);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(58,'Hebrews','Hébreux','Hebräer',13);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(59,'James','Jacques','Jakobus',5);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(60,'1 Peter','1 Pierre','1. Petrus',5);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(61,'2 Peter','2 Pierre','2. Petrus',3);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(62,'1 John','1 Jean','1. Johannes',5);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(63,'2 John','2 Jean','2. Johannes',1);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(64,'3 John','3 Jean','3. Johannes',1);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(65,'Jude','Jude','Judas',1);
INSERT INTO Bible(BookID,BookDesc,BookDescFr,BookDescGer,numChapters) VALUES(66,'Revelation','Apocalypse','Offenbarung',22);
-- countrycodes: read only from the copy beside the executable (VistaDBConn.vb:1114-1124); the activation form
-- preselects 'UNITED KINGDOM' (Activation.vb:180). Names upper-cased, keyed by code (Collection key -> unique).
-- Country names and ISO 3166-1 alpha-2 codes, from Debian's iso-codes package.
INSERT INTO countrycodes(countryname,countrycode) VALUES('AFGHANISTAN','AF');
INSERT INTO countrycodes(countryname,countrycode) VALUES('ALBANIA','AL');
INSERT INTO countrycodes(countryname,countrycode) VALUES('ALGERIA','DZ');
INSERT INTO countrycodes(countryname,countrycode) VALUES('AMERICAN SAMOA','AS');
INSERT INTO countrycodes(countryname,countrycode) VALUES('ANDORRA','AD');
INSERT INTO countrycodes(countryname,countrycode) VALUES('ANGOLA','AO');
INSERT INTO countrycodes(countryname,countrycode) VALUES('ANGUILLA','AI');
INSERT INTO countrycodes(countryname,countrycode) VALUES('ANTARCTICA','AQ');
INSERT INTO countrycodes(countryname,countrycode) VALUES('ANTIGUA AND BARBUDA','AG');
INSERT INTO countrycodes(countryname,countrycode) VALUES('ARGENTINA','AR');
INSERT INTO countrycodes(countryname,countrycode) VALUES('ARMENIA','AM');
INSERT INTO countrycodes(countryname,countrycode) VALUES('ARUBA','AW');
INSERT INTO countrycodes(countryname,countrycode) VALUES('AUSTRALIA','AU');
INSERT INTO countrycodes(countryname,countrycode) VALUES('AUSTRIA','AT');
INSERT INTO countrycodes(countryname,countrycode) VALUES('AZERBAIJAN','AZ');
INSERT INTO countrycodes(countryname,countrycode) VALUES('BAHAMAS','BS');
INSERT INTO countrycodes(countryname,countrycode) VALUES('BAHRAIN','BH');
INSERT INTO countrycodes(countryname,countrycode) VALUES('BANGLADESH','BD');
INSERT INTO countrycodes(countryname,countrycode) VALUES('BARBADOS','BB');
INSERT INTO countrycodes(countryname,countrycode) VALUES('BELARUS','BY');
INSERT INTO countrycodes(countryname,countrycode) VALUES('BELGIUM','BE');
INSERT INTO countrycodes(countryname,countrycode) VALUES('BELIZE','BZ');
INSERT INTO countrycodes(countryname,countrycode) VALUES('BENIN','BJ');
INSERT INTO countrycodes(countryname,countrycode) VALUES('BERMUDA','BM');
INSERT INTO countrycodes(countryname,countrycode) VALUES('BHUTAN','BT');
INSERT INTO countrycodes(countryname,countrycode) VALUES('BOLIVIA, PLURINATIONAL STATE OF','BO');
INSERT INTO countrycodes(countryname,countrycode) VALUES('BONAIRE, SINT EUSTATIUS AND SABA','BQ');
INSERT INTO countrycodes(countryname,countrycode) VALUES('BOSNIA AND HERZEGOVINA','BA');
INSERT INTO countrycodes(countryname,countrycode) VALUES('BOTSWANA','BW');
INSERT INTO countrycodes(countryname,countrycode) VALUES('BOUVET ISLAND','BV');
INSERT INTO countrycodes(countryname,countrycode) VALUES('BRAZIL','BR');
INSERT INTO countrycodes(countryname,countrycode) VALUES('BRITISH INDIAN OCEAN TERRITORY','IO');
INSERT INTO countrycodes(countryname,countrycode) VALUES('BRUNEI DARUSSALAM','BN');
INSERT INTO countrycodes(countryname,countrycode) VALUES('BULGARIA','BG');
INSERT INTO countrycodes(countryname,countrycode) VALUES('BURKINA FASO','BF');
INSERT INTO countrycodes(countryname,countrycode) VALUES('BURUNDI','BI');
INSERT INTO countrycodes(countryname,countrycode) VALUES('CABO VERDE','CV');
INSERT INTO countrycodes(countryname,countrycode) VALUES('CAMBODIA','KH');
INSERT INTO countrycodes(countryname,countrycode) VALUES('CAMEROON','CM');
INSERT INTO countrycodes(countryname,countrycode) VALUES('CANADA','CA');
INSERT INTO countrycodes(countryname,countrycode) VALUES('CAYMAN ISLANDS','KY');
INSERT INTO countrycodes(countryname,countrycode) VALUES('CENTRAL AFRICAN REPUBLIC','CF');
INSERT INTO countrycodes(countryname,countrycode) VALUES('CHAD','TD');
INSERT INTO countrycodes(countryname,countrycode) VALUES('CHILE','CL');
INSERT INTO countrycodes(countryname,countrycode) VALUES('CHINA','CN');
INSERT INTO countrycodes(countryname,countrycode) VALUES('CHRISTMAS ISLAND','CX');
INSERT INTO countrycodes(countryname,countrycode) VALUES('COCOS (KEELING) ISLANDS','CC');
INSERT INTO countrycodes(countryname,countrycode) VALUES('COLOMBIA','CO');
INSERT INTO countrycodes(countryname,countrycode) VALUES('COMOROS','KM');
INSERT INTO countrycodes(countryname,countrycode) VALUES('CONGO','CG');
INSERT INTO countrycodes(countryname,countrycode) VALUES('CONGO, THE DEMOCRATIC REPUBLIC OF THE','CD');
INSERT INTO countrycodes(countryname,countrycode) VALUES('COOK ISLANDS','CK');
INSERT INTO countrycodes(countryname,countrycode) VALUES('COSTA RICA','CR');
INSERT INTO countrycodes(countryname,countrycode) VALUES('CROATIA','HR');
INSERT INTO countrycodes(countryname,countrycode) VALUES('CUBA','CU');
INSERT INTO countrycodes(countryname,countrycode) VALUES('CURAÇAO','CW');
INSERT INTO countrycodes(countryname,countrycode) VALUES('CYPRUS','CY');
INSERT INTO countrycodes(countryname,countrycode) VALUES('CZECHIA','CZ');
INSERT INTO countrycodes(countryname,countrycode) VALUES('CÔTE D''IVOIRE','CI');
INSERT INTO countrycodes(countryname,countrycode) VALUES('DENMARK','DK');
INSERT INTO countrycodes(countryname,countrycode) VALUES('DJIBOUTI','DJ');
INSERT INTO countrycodes(countryname,countrycode) VALUES('DOMINICA','DM');
INSERT INTO countrycodes(countryname,countrycode) VALUES('DOMINICAN REPUBLIC','DO');
INSERT INTO countrycodes(countryname,countrycode) VALUES('ECUADOR','EC');
INSERT INTO countrycodes(countryname,countrycode) VALUES('EGYPT','EG');
INSERT INTO countrycodes(countryname,countrycode) VALUES('EL SALVADOR','SV');
INSERT INTO countrycodes(countryname,countrycode) VALUES('EQUATORIAL GUINEA','GQ');
INSERT INTO countrycodes(countryname,countrycode) VALUES('ERITREA','ER');
INSERT INTO countrycodes(countryname,countrycode) VALUES('ESTONIA','EE');
INSERT INTO countrycodes(countryname,countrycode) VALUES('ESWATINI','SZ');
INSERT INTO countrycodes(countryname,countrycode) VALUES('ETHIOPIA','ET');
INSERT INTO countrycodes(countryname,countrycode) VALUES('FALKLAND ISLANDS (MALVINAS)','FK');
INSERT INTO countrycodes(countryname,countrycode) VALUES('FAROE ISLANDS','FO');
INSERT INTO countrycodes(countryname,countrycode) VALUES('FIJI','FJ');
INSERT INTO countrycodes(countryname,countrycode) VALUES('FINLAND','FI');
INSERT INTO countrycodes(countryname,countrycode) VALUES('FRANCE','FR');
INSERT INTO countrycodes(countryname,countrycode) VALUES('FRENCH GUIANA','GF');
INSERT INTO countrycodes(countryname,countrycode) VALUES('FRENCH POLYNESIA','PF');
INSERT INTO countrycodes(countryname,countrycode) VALUES('FRENCH SOUTHERN TERRITORIES','TF');
INSERT INTO countrycodes(countryname,countrycode) VALUES('GABON','GA');
INSERT INTO countrycodes(countryname,countrycode) VALUES('GAMBIA','GM');
INSERT INTO countrycodes(countryname,countrycode) VALUES('GEORGIA','GE');
INSERT INTO countrycodes(countryname,countrycode) VALUES('GERMANY','DE');
INSERT INTO countrycodes(countryname,countrycode) VALUES('GHANA','GH');
INSERT INTO countrycodes(countryname,countrycode) VALUES('GIBRALTAR','GI');
INSERT INTO countrycodes(countryname,countrycode) VALUES('GREECE','GR');
INSERT INTO countrycodes(countryname,countrycode) VALUES('GREENLAND','GL');
INSERT INTO countrycodes(countryname,countrycode) VALUES('GRENADA','GD');
INSERT INTO countrycodes(countryname,countrycode) VALUES('GUADELOUPE','GP');
INSERT INTO countrycodes(countryname,countrycode) VALUES('GUAM','GU');
INSERT INTO countrycodes(countryname,countrycode) VALUES('GUATEMALA','GT');
INSERT INTO countrycodes(countryname,countrycode) VALUES('GUERNSEY','GG');
INSERT INTO countrycodes(countryname,countrycode) VALUES('GUINEA','GN');
INSERT INTO countrycodes(countryname,countrycode) VALUES('GUINEA-BISSAU','GW');
INSERT INTO countrycodes(countryname,countrycode) VALUES('GUYANA','GY');
INSERT INTO countrycodes(countryname,countrycode) VALUES('HAITI','HT');
INSERT INTO countrycodes(countryname,countrycode) VALUES('HEARD ISLAND AND MCDONALD ISLANDS','HM');
INSERT INTO countrycodes(countryname,countrycode) VALUES('HOLY SEE (VATICAN CITY STATE)','VA');
INSERT INTO countrycodes(countryname,countrycode) VALUES('HONDURAS','HN');
INSERT INTO countrycodes(countryname,countrycode) VALUES('HONG KONG','HK');
INSERT INTO countrycodes(countryname,countrycode) VALUES('HUNGARY','HU');
INSERT INTO countrycodes(countryname,countrycode) VALUES('ICELAND','IS');
INSERT INTO countrycodes(countryname,countrycode) VALUES('INDIA','IN');
INSERT INTO countrycodes(countryname,countrycode) VALUES('INDONESIA','ID');
INSERT INTO countrycodes(countryname,countrycode) VALUES('IRAN, ISLAMIC REPUBLIC OF','IR');
INSERT INTO countrycodes(countryname,countrycode) VALUES('IRAQ','IQ');
INSERT INTO countrycodes(countryname,countrycode) VALUES('IRELAND','IE');
INSERT INTO countrycodes(countryname,countrycode) VALUES('ISLE OF MAN','IM');
INSERT INTO countrycodes(countryname,countrycode) VALUES('ISRAEL','IL');
INSERT INTO countrycodes(countryname,countrycode) VALUES('ITALY','IT');
INSERT INTO countrycodes(countryname,countrycode) VALUES('JAMAICA','JM');
INSERT INTO countrycodes(countryname,countrycode) VALUES('JAPAN','JP');
INSERT INTO countrycodes(countryname,countrycode) VALUES('JERSEY','JE');
INSERT INTO countrycodes(countryname,countrycode) VALUES('JORDAN','JO');
INSERT INTO countrycodes(countryname,countrycode) VALUES('KAZAKHSTAN','KZ');
INSERT INTO countrycodes(countryname,countrycode) VALUES('KENYA','KE');
INSERT INTO countrycodes(countryname,countrycode) VALUES('KIRIBATI','KI');
INSERT INTO countrycodes(countryname,countrycode) VALUES('KOREA, DEMOCRATIC PEOPLE''S REPUBLIC OF','KP');
INSERT INTO countrycodes(countryname,countrycode) VALUES('KOREA, REPUBLIC OF','KR');
INSERT INTO countrycodes(countryname,countrycode) VALUES('KUWAIT','KW');
INSERT INTO countrycodes(countryname,countrycode) VALUES('KYRGYZSTAN','KG');
INSERT INTO countrycodes(countryname,countrycode) VALUES('LAO PEOPLE''S DEMOCRATIC REPUBLIC','LA');
INSERT INTO countrycodes(countryname,countrycode) VALUES('LATVIA','LV');
INSERT INTO countrycodes(countryname,countrycode) VALUES('LEBANON','LB');
INSERT INTO countrycodes(countryname,countrycode) VALUES('LESOTHO','LS');
INSERT INTO countrycodes(countryname,countrycode) VALUES('LIBERIA','LR');
INSERT INTO countrycodes(countryname,countrycode) VALUES('LIBYA','LY');
INSERT INTO countrycodes(countryname,countrycode) VALUES('LIECHTENSTEIN','LI');
INSERT INTO countrycodes(countryname,countrycode) VALUES('LITHUANIA','LT');
INSERT INTO countrycodes(countryname,countrycode) VALUES('LUXEMBOURG','LU');
INSERT INTO countrycodes(countryname,countrycode) VALUES('MACAO','MO');
INSERT INTO countrycodes(countryname,countrycode) VALUES('MADAGASCAR','MG');
INSERT INTO countrycodes(countryname,countrycode) VALUES('MALAWI','MW');
INSERT INTO countrycodes(countryname,countrycode) VALUES('MALAYSIA','MY');
INSERT INTO countrycodes(countryname,countrycode) VALUES('MALDIVES','MV');
INSERT INTO countrycodes(countryname,countrycode) VALUES('MALI','ML');
INSERT INTO countrycodes(countryname,countrycode) VALUES('MALTA','MT');
INSERT INTO countrycodes(countryname,countrycode) VALUES('MARSHALL ISLANDS','MH');
INSERT INTO countrycodes(countryname,countrycode) VALUES('MARTINIQUE','MQ');
INSERT INTO countrycodes(countryname,countrycode) VALUES('MAURITANIA','MR');
INSERT INTO countrycodes(countryname,countrycode) VALUES('MAURITIUS','MU');
INSERT INTO countrycodes(countryname,countrycode) VALUES('MAYOTTE','YT');
INSERT INTO countrycodes(countryname,countrycode) VALUES('MEXICO','MX');
INSERT INTO countrycodes(countryname,countrycode) VALUES('MICRONESIA, FEDERATED STATES OF','FM');
INSERT INTO countrycodes(countryname,countrycode) VALUES('MOLDOVA, REPUBLIC OF','MD');
INSERT INTO countrycodes(countryname,countrycode) VALUES('MONACO','MC');
INSERT INTO countrycodes(countryname,countrycode) VALUES('MONGOLIA','MN');
INSERT INTO countrycodes(countryname,countrycode) VALUES('MONTENEGRO','ME');
INSERT INTO countrycodes(countryname,countrycode) VALUES('MONTSERRAT','MS');
INSERT INTO countrycodes(countryname,countrycode) VALUES('MOROCCO','MA');
INSERT INTO countrycodes(countryname,countrycode) VALUES('MOZAMBIQUE','MZ');
INSERT INTO countrycodes(countryname,countrycode) VALUES('MYANMAR','MM');
INSERT INTO countrycodes(countryname,countrycode) VALUES('NAMIBIA','NA');
INSERT INTO countrycodes(countryname,countrycode) VALUES('NAURU','NR');
INSERT INTO countrycodes(countryname,countrycode) VALUES('NEPAL','NP');
INSERT INTO countrycodes(countryname,countrycode) VALUES('NETHERLANDS','NL');
INSERT INTO countrycodes(countryname,countrycode) VALUES('NEW CALEDONIA','NC');
INSERT INTO countrycodes(countryname,countrycode) VALUES('NEW ZEALAND','NZ');
INSERT INTO countrycodes(countryname,countrycode) VALUES('NICARAGUA','NI');
INSERT INTO countrycodes(countryname,countrycode) VALUES('NIGER','NE');
INSERT INTO countrycodes(countryname,countrycode) VALUES('NIGERIA','NG');
INSERT INTO countrycodes(countryname,countrycode) VALUES('NIUE','NU');
INSERT INTO countrycodes(countryname,countrycode) VALUES('NORFOLK ISLAND','NF');
INSERT INTO countrycodes(countryname,countrycode) VALUES('NORTH MACEDONIA','MK');
INSERT INTO countrycodes(countryname,countrycode) VALUES('NORTHERN MARIANA ISLANDS','MP');
INSERT INTO countrycodes(countryname,countrycode) VALUES('NORWAY','NO');
INSERT INTO countrycodes(countryname,countrycode) VALUES('OMAN','OM');
INSERT INTO countrycodes(countryname,countrycode) VALUES('PAKISTAN','PK');
INSERT INTO countrycodes(countryname,countrycode) VALUES('PALAU','PW');
INSERT INTO countrycodes(countryname,countrycode) VALUES('PALESTINE, STATE OF','PS');
INSERT INTO countrycodes(countryname,countrycode) VALUES('PANAMA','PA');
INSERT INTO countrycodes(countryname,countrycode) VALUES('PAPUA NEW GUINEA','PG');
INSERT INTO countrycodes(countryname,countrycode) VALUES('PARAGUAY','PY');
INSERT INTO countrycodes(countryname,countrycode) VALUES('PERU','PE');
INSERT INTO countrycodes(countryname,countrycode) VALUES('PHILIPPINES','PH');
INSERT INTO countrycodes(countryname,countrycode) VALUES('PITCAIRN','PN');
INSERT INTO countrycodes(countryname,countrycode) VALUES('POLAND','PL');
INSERT INTO countrycodes(countryname,countrycode) VALUES('PORTUGAL','PT');
INSERT INTO countrycodes(countryname,countrycode) VALUES('PUERTO RICO','PR');
INSERT INTO countrycodes(countryname,countrycode) VALUES('QATAR','QA');
INSERT INTO countrycodes(countryname,countrycode) VALUES('ROMANIA','RO');
INSERT INTO countrycodes(countryname,countrycode) VALUES('RUSSIAN FEDERATION','RU');
INSERT INTO countrycodes(countryname,countrycode) VALUES('RWANDA','RW');
INSERT INTO countrycodes(countryname,countrycode) VALUES('RÉUNION','RE');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SAINT BARTHÉLEMY','BL');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SAINT HELENA, ASCENSION AND TRISTAN DA CUNHA','SH');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SAINT KITTS AND NEVIS','KN');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SAINT LUCIA','LC');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SAINT MARTIN (FRENCH PART)','MF');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SAINT PIERRE AND MIQUELON','PM');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SAINT VINCENT AND THE GRENADINES','VC');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SAMOA','WS');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SAN MARINO','SM');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SAO TOME AND PRINCIPE','ST');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SAUDI ARABIA','SA');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SENEGAL','SN');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SERBIA','RS');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SEYCHELLES','SC');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SIERRA LEONE','SL');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SINGAPORE','SG');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SINT MAARTEN (DUTCH PART)','SX');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SLOVAKIA','SK');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SLOVENIA','SI');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SOLOMON ISLANDS','SB');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SOMALIA','SO');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SOUTH AFRICA','ZA');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SOUTH GEORGIA AND THE SOUTH SANDWICH ISLANDS','GS');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SOUTH SUDAN','SS');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SPAIN','ES');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SRI LANKA','LK');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SUDAN','SD');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SURINAME','SR');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SVALBARD AND JAN MAYEN','SJ');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SWEDEN','SE');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SWITZERLAND','CH');
INSERT INTO countrycodes(countryname,countrycode) VALUES('SYRIAN ARAB REPUBLIC','SY');
INSERT INTO countrycodes(countryname,countrycode) VALUES('TAIWAN, PROVINCE OF CHINA','TW');
INSERT INTO countrycodes(countryname,countrycode) VALUES('TAJIKISTAN','TJ');
INSERT INTO countrycodes(countryname,countrycode) VALUES('TANZANIA, UNITED REPUBLIC OF','TZ');
INSERT INTO countrycodes(countryname,countrycode) VALUES('THAILAND','TH');
INSERT INTO countrycodes(countryname,countrycode) VALUES('TIMOR-LESTE','TL');
INSERT INTO countrycodes(countryname,countrycode) VALUES('TOGO','TG');
INSERT INTO countrycodes(countryname,countrycode) VALUES('TOKELAU','TK');
INSERT INTO countrycodes(countryname,countrycode) VALUES('TONGA','TO');
INSERT INTO countrycodes(countryname,countrycode) VALUES('TRINIDAD AND TOBAGO','TT');
INSERT INTO countrycodes(countryname,countrycode) VALUES('TUNISIA','TN');
INSERT INTO countrycodes(countryname,countrycode) VALUES('TURKMENISTAN','TM');
INSERT INTO countrycodes(countryname,countrycode) VALUES('TURKS AND CAICOS ISLANDS','TC');
INSERT INTO countrycodes(countryname,countrycode) VALUES('TUVALU','TV');
INSERT INTO countrycodes(countryname,countrycode) VALUES('TÜRKIYE','TR');
INSERT INTO countrycodes(countryname,countrycode) VALUES('UGANDA','UG');
INSERT INTO countrycodes(countryname,countrycode) VALUES('UKRAINE','UA');
INSERT INTO countrycodes(countryname,countrycode) VALUES('UNITED ARAB EMIRATES','AE');
INSERT INTO countrycodes(countryname,countrycode) VALUES('UNITED KINGDOM','GB');
INSERT INTO countrycodes(countryname,countrycode) VALUES('UNITED STATES','US');
INSERT INTO countrycodes(countryname,countrycode) VALUES('UNITED STATES MINOR OUTLYING ISLANDS','UM');
INSERT INTO countrycodes(countryname,countrycode) VALUES('URUGUAY','UY');
INSERT INTO countrycodes(countryname,countrycode) VALUES('UZBEKISTAN','UZ');
INSERT INTO countrycodes(countryname,countrycode) VALUES('VANUATU','VU');
INSERT INTO countrycodes(countryname,countrycode) VALUES('VENEZUELA, BOLIVARIAN REPUBLIC OF','VE');
INSERT INTO countrycodes(countryname,countrycode) VALUES('VIET NAM','VN');
INSERT INTO countrycodes(countryname,countrycode) VALUES('VIRGIN ISLANDS, BRITISH','VG');
INSERT INTO countrycodes(countryname,countrycode) VALUES('VIRGIN ISLANDS, U.S.','VI');
INSERT INTO countrycodes(countryname,countrycode) VALUES('WALLIS AND FUTUNA','WF');
INSERT INTO countrycodes(countryname,countrycode) VALUES('WESTERN SAHARA','EH');
INSERT INTO countrycodes(countryname,countrycode) VALUES('YEMEN','YE');
INSERT INTO countrycodes(countryname,countrycode) VALUES('ZAMBIA','ZM');
INSERT INTO countrycodes(countryname,countrycode) VALUES('ZIMBABWE','ZW');
INSERT INTO countrycodes(countryname,countrycode) VALUES('ÅLAND ISLANDS','AX');
COMMIT;
