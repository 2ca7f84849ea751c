' Holds one song's metadata, text and display settings, and loads its related lists from a VistaDB
' database only when they are first read. Titles and chord annotations come from private
' stored-procedure readers. Bible references, authors, topics, links and libraries are nested
' collection classes whose constructors run the query for the song ID they are given. Every lazy
' getter uses the current pSongID, so SongID must be set before those properties are first read;
' an ID of 0 gives empty collections and no database call. Query errors are shown in a message box
' and leave the collection empty or partly filled. getPages and getColour parse song text for
' page-break markers and an RTF colour table. Option Compare Text makes string comparisons such as
' = and <> in this file case-insensitive.
Option Compare Text

Imports VistaDB.Provider

''' <summary>
''' The nested collection classes below are public, so other code can build them directly for any
''' song ID. Each one loads its rows in its constructor and does not refresh afterwards.
''' </summary>
Public Class Song

    ''' <summary>
    ''' getPages counts this marker in SongFile. The match ignores case because InStr is called with
    ''' CompareMethod.Text, so "&lt;page break&gt;" also counts. The marker is 12 characters long,
    ''' and the search skips that many characters after each hit.
    ''' </summary>
    Private Const Pagebreak As String = "<Page Break>"

    ''' <summary>
    ''' Stays Nothing until Titles is first read. It is then filled once and kept, so changing
    ''' SongID later does not reload it unless Titles is first set to Nothing.
    ''' </summary>
    Private pTitles As Collection
    Private pTopics As SongTopics
    Private pAuthors As SongAuthors
    Private pBiblerefs As SongBiblerefs
    Private pLibraries As SongLibraries
    Private pChordLines As Collection
    Private pSongLinks As SongLinks

    ''' <summary>
    ''' Built by getChordAnnots. Each entry's key is the first column's integer turned into a
    ''' string, and its value is the second column's text.
    ''' </summary>
    Private pChordAnnots As Collection
    Private pSongID As Integer
    Private pSongKey As SongKey
    Private pMelody As String
    Private pUseImage As Boolean
    Private pAudioPath As String
    Private pNotes As String
    Private pfSize As Single
    Private pCurrentTitle As String
    Private pSongFile As String
    Private pDisplayText As String
    Private pDisplayFsize As Single
    Private pImgToPage As Integer
    Private pLyrics As String
    Private pDisplayMusic As Boolean
    ''' <summary>
    ''' Default tempo value, used until a caller sets Tempo.
    ''' </summary>
    Private pTempo As Integer = 120
    ''' <summary>
    ''' Default measure value, used until a caller sets Measure.
    ''' </summary>
    Private pMeasure As Integer = 4
    ''' <summary>
    ''' Default RTF colour table. getColour replaces it only when it finds a complete colour table
    ''' in the text it is given; otherwise this string, or the last one found, stays in place.
    ''' </summary>
    Private pSongColour As String = "{\colortbl ;\red0\green0\blue0;\red128\green128\blue128;}"
    Private pSongChordCol As Color
    Private pSongTextCol As Color
    Private pppsChords As Integer
    Private pPages As Integer
    Private pDisplayBoth As Boolean
    Private pUseBoth As Boolean
    Private pppsBoth As Integer
    Private pFirstLine As String
    Private pDefTitle As String
    Private pauthor As String
    Private pCopyInfo As String
    Private pUsageType As Integer
    Private pLyricsFile As String
    Private pCreateDate As Date
    Private pdefDisplay As Integer
    Private pSongType As Integer
    Private pCapoKey As SongKey
    Private pDisplayCapoChords As Boolean
    Private pCapoDisplayText As String
    ''' <summary>
    ''' Passed to the SongKey constructor when SongKey or CapoKey is first read while unset. It must
    ''' therefore be assigned before either key is read, or the key is built from 0.
    ''' </summary>
    Private pEurokey As Integer
    Private pTopicstr As String
    Private pSBSong As Boolean
    Private pBibleref As String
    Private pGUID As String
    Private pPublisherID As Integer
    Private pPMBoxID As Integer
    Private pOrigImgToPage As Integer
    Private pMusicKey As String
    Private pEnglishMusicKey As String
    Private pCCLINumber As String
    Private pcurDisplay As Integer
    Private pppsMusic As Integer
    Private pSLanguage As Integer
    Private pModifyDate As Date
    ''' <summary>
    ''' -1 is the starting part ID until a caller assigns one.
    ''' </summary>
    Private pPartID As Integer = -1
    Private pPMParts As Collection
    Private pimages As PMPart
	Private parchiveNo As String
    Private pDisablePrint As Boolean = False
    Private pDisableUpload As Boolean = False

    Public Property DisablePrint() As Boolean
        Get
            Return pDisablePrint
        End Get
        Set(value As Boolean)
            pDisablePrint = value
        End Set
    End Property

    Public Property DisableUpload() As Boolean
        Get
            Return pDisableUpload
        End Get
        Set(value As Boolean)
            pDisableUpload = value
        End Set
    End Property

	Public Property ArchiveNumber() As String
		Get
			Return parchiveNo
		End Get
		Set(ByVal Value As String)
			parchiveNo = Value
		End Set
	End Property

    Public Property PMParts() As Collection
        Get
            Return pPMParts
        End Get
        Set(ByVal Value As Collection)
            pPMParts = Value
        End Set
    End Property


    Public Property PartID() As Integer
        Get
            Return pPartID
        End Get
        Set(ByVal Value As Integer)
            pPartID = Value
        End Set
    End Property

    Public Property ModifyDate() As Date
        Get
            Return pModifyDate
        End Get
        Set(ByVal Value As Date)
            pModifyDate = Value
        End Set
    End Property

    Public Property EnglishMusicKey() As String
        Get
            Return pEnglishMusicKey
        End Get
        Set(ByVal Value As String)
            pEnglishMusicKey = Value
        End Set
    End Property

    Public Property sLanguage() As Integer
        Get
            Return pSLanguage
        End Get
        Set(ByVal Value As Integer)
            pSLanguage = Value
        End Set
    End Property

    Public Property curDisplay() As Integer
        Get
            Return pcurDisplay
        End Get
        Set(ByVal Value As Integer)
            pcurDisplay = Value
        End Set
    End Property


    Public Property CCLINumber() As String
        Get
            Return pCCLINumber
        End Get
        Set(ByVal Value As String)
            pCCLINumber = Value
        End Set
    End Property

    Public Property MusicKey() As String
        Get
            Return pMusicKey
        End Get
        Set(ByVal Value As String)
            pMusicKey = Value
        End Set
    End Property


    Public Property OrigImgToPage() As Integer
        Get
            Return pOrigImgToPage
        End Get
        Set(ByVal Value As Integer)
            pOrigImgToPage = Value
        End Set
    End Property

    Public Property songGUID() As String
        Get
            Return pGUID
        End Get
        Set(ByVal Value As String)
            pGUID = Value
        End Set
    End Property


    Public Property PublisherID() As Integer
        Get
            Return pPublisherID
        End Get
        Set(ByVal Value As Integer)
            pPublisherID = Value
        End Set
    End Property


    Public Property PMBoxID() As Integer
        Get
            Return pPMBoxID
        End Get
        Set(ByVal Value As Integer)
            pPMBoxID = Value
        End Set
    End Property

    Public Property BibleRefstr() As String
        Get
            Return pBibleref
        End Get
        Set(ByVal Value As String)
            pBibleref = Value
        End Set
    End Property

    Public Property SBsong() As Boolean
        Get
            Return pSBSong
        End Get
        Set(ByVal Value As Boolean)
            pSBSong = Value
        End Set
    End Property


    Public Property TopicStr() As String
        Get
            Return pTopicstr
        End Get
        Set(ByVal Value As String)
            pTopicstr = Value
        End Set
    End Property


    Public Property Eurokey() As Integer
        Get
            Return pEurokey
        End Get
        Set(ByVal Value As Integer)
            pEurokey = Value
        End Set
    End Property



    Public Property CapoDisplayText() As String
        Get
            Return pCapoDisplayText
        End Get
        Set(ByVal Value As String)
            pCapoDisplayText = Value
        End Set
    End Property

    Public Property DisplayCapoChords() As Boolean
        Get
            Return pDisplayCapoChords
        End Get
        Set(ByVal Value As Boolean)
            pDisplayCapoChords = Value
        End Set
    End Property

    ''' <summary>
    ''' Built lazily from pEurokey on the first read and then cached. A later change to Eurokey does
    ''' not alter a key already built; set CapoKey to a new SongKey, or to Nothing, to get a fresh
    ''' one.
    ''' </summary>
    Public Property CapoKey() As SongKey
        Get
            If IsNothing(pCapoKey) Then
                If pEurokey = 0 Then
                    pEurokey = 0
                End If
                pCapoKey = New SongKey(pEurokey)
            End If
            Return pCapoKey
        End Get
        Set(ByVal Value As SongKey)
            pCapoKey = Value
        End Set
    End Property

    Public Property SongType() As Integer
        Get
            Return pSongType
        End Get
        Set(ByVal Value As Integer)
            pSongType = Value
        End Set
    End Property

    Public Property defaultDisplay() As Integer
        Get
            Return pdefDisplay
        End Get
        Set(ByVal Value As Integer)
            pdefDisplay = Value
        End Set
    End Property

    Public Property CreateDate() As Date
        Get
            Return pCreateDate
        End Get
        Set(ByVal Value As Date)
            pCreateDate = Value
        End Set
    End Property

    Public Property LyricsFile() As String
        Get
            Return pLyricsFile
        End Get
        Set(ByVal Value As String)
            pLyricsFile = Value
        End Set
    End Property

    Public Property UsageType() As Integer
        Get
            Return pUsageType
        End Get
        Set(ByVal Value As Integer)
            pUsageType = Value
        End Set
    End Property

    Public Property CopyInfo() As String
        Get
            Return pCopyInfo
        End Get
        Set(ByVal Value As String)
            pCopyInfo = Value
        End Set
    End Property

    Public Property Author() As String
        Get
            Return pauthor
        End Get
        Set(ByVal Value As String)
            pauthor = Value
        End Set
    End Property

    Public Property defTitle() As String
        Get
            Return pDefTitle
        End Get
        Set(ByVal Value As String)
            pDefTitle = Value
        End Set
    End Property

    Public Property FirstLine() As String
        Get
            Return pFirstLine
        End Get
        Set(ByVal Value As String)
            pFirstLine = Value
        End Set
    End Property

    Public Property ppsBoth() As Integer
        Get
            Return pppsBoth
        End Get
        Set(ByVal Value As Integer)
            pppsBoth = Value
        End Set
    End Property

    Public Property ppsMusic() As Integer
        Get
            Return pppsMusic
        End Get
        Set(ByVal Value As Integer)
            pppsMusic = Value
        End Set
    End Property

    Public Property Useboth() As Boolean
        Get
            Return pUseBoth
        End Get
        Set(ByVal Value As Boolean)
            pUseBoth = Value
        End Set
    End Property

    Public Property DisplayBoth() As Boolean
        Get
            Return pDisplayBoth
        End Get
        Set(ByVal Value As Boolean)
            pDisplayBoth = Value
        End Set
    End Property

    Public Property Pages() As Integer
        Get
            Return pPages
        End Get
        Set(ByVal Value As Integer)
            pPages = Value
        End Set
    End Property

    Public Property ppsChords() As Integer
        Get
            Return pppsChords
        End Get
        Set(ByVal Value As Integer)
            pppsChords = Value
        End Set
    End Property

    Public Property SongChordCol() As Color
        Get
            Return pSongChordCol
        End Get
        Set(ByVal Value As Color)
            pSongChordCol = Value
        End Set
    End Property

    Public Property SongTextcol() As Color
        Get
            Return pSongTextCol
        End Get
        Set(ByVal Value As Color)
            pSongTextCol = Value
        End Set
    End Property

    Public Property SongColour() As String
        Get
            Return pSongColour
        End Get
        Set(ByVal Value As String)
            pSongColour = Value
        End Set
    End Property

    Public Property Tempo() As Integer
        Get
            Return pTempo
        End Get
        Set(ByVal Value As Integer)
            pTempo = Value
        End Set
    End Property

    Public Property Measure() As Integer
        Get
            Return pMeasure
        End Get
        Set(ByVal Value As Integer)
            pMeasure = Value
        End Set
    End Property

    Public Property DisplayMusic() As Boolean
        Get
            Return pDisplayMusic
        End Get
        Set(ByVal Value As Boolean)
            pDisplayMusic = Value
        End Set
    End Property

    Public Property Lyrics() As String
        Get
            Return pLyrics
        End Get
        Set(ByVal Value As String)
            pLyrics = Value
        End Set
    End Property

    Public Property ImgToPage() As Integer
        Get
            Return pImgToPage
        End Get
        Set(ByVal Value As Integer)
            pImgToPage = Value
        End Set
    End Property

    Public Property ChordLines() As Collection
        Get
            Return pChordLines
        End Get
        Set(ByVal Value As Collection)
            pChordLines = Value
        End Set
    End Property
    Public Property DisplayFsize() As Single
        Get
            Return pDisplayFsize
        End Get
        Set(ByVal Value As Single)
            pDisplayFsize = Value
        End Set
    End Property

    Public Property DisplayText() As String
        Get
            Return pDisplayText
        End Get
        Set(ByVal Value As String)
            pDisplayText = Value
        End Set
    End Property

    Public Property SongFile() As String
        Get
            Return pSongFile
        End Get
        Set(ByVal Value As String)
            pSongFile = Value
        End Set
    End Property


    ''' <summary>
    ''' Sets Pages to the number of markers found plus one. Example: a SongFile with markers at
    ''' positions 10 and 30 gives x = 10 (Pages 1), then x = 22, then a hit at 30 (Pages 2), then x
    ''' = 42, then 0 (Pages 3). Text with no marker, including empty text, gives 1 page.
    ''' </summary>
    Public Sub getPages()
        Dim x As Integer = 1

        Pages = 0

        While x <> 0
            ' Searches from position x. After the last marker, InStr returns 0, which both ends
            ' the loop and still counts the final page.
            x = InStr(x, SongFile, Pagebreak, CompareMethod.Text)
            Pages += 1
            ' A non-zero x counts as True. Moving x past the marker keeps the next search from
            ' finding the same hit again and looping forever.
            If x Then x += Pagebreak.Length
        End While

    End Sub

    ''' <summary>
    ''' Copies the first "{\colortbl" group in str into pSongColour. The group runs up to and
    ''' including the first "}" after it. Example: with S = 5 and the first closing brace at e = 40,
    ''' Mid(str, 5, 36) takes characters 5 to 40. Braces nested inside the table are not tracked.
    ''' </summary>
    Public Sub getColour(ByVal str As String)
        Dim S As Integer
        Dim e As Integer

        S = InStr(str, "{\colortbl", CompareMethod.Text)

        If S > 0 Then
            ' The search starts one character past S, so the opening brace of the table itself is
            ' never taken as its end.
            e = InStr((S + 1), str, "}", CompareMethod.Text)
            If e > S Then
                pSongColour = Mid(str, S, e + 1 - S)
            End If
        End If

    End Sub

    ''' <summary>
    ''' A song with ID 0 gets an empty collection with no query. That empty collection is cached, so
    ''' setting SongID afterwards will not load the titles.
    ''' </summary>
    Public Property Titles() As Collection
        Get
            If IsNothing(pTitles) Then
                If pSongID = 0 Then
                    pTitles = New Collection
                Else
                    getTitles()
                End If
            End If
            Return pTitles
        End Get
        Set(ByVal Value As Collection)
            pTitles = Value
        End Set
    End Property

    Public Property SongID() As Integer
        Get
            Return pSongID
        End Get
        Set(ByVal Value As Integer)
            pSongID = Value
        End Set
    End Property

    ''' <summary>
    ''' Built the same way as CapoKey and from the same pEurokey, but as a separate object. Changing
    ''' one key after both exist does not change the other.
    ''' </summary>
    Public Property SongKey() As SongKey
        Get
            If IsNothing(pSongKey) Then
                If pEurokey = 0 Then
                    pEurokey = 0
                End If
                pSongKey = New SongKey(pEurokey)
            End If
            Return pSongKey
        End Get
        Set(ByVal Value As SongKey)
            pSongKey = Value
        End Set
    End Property

    Public Property Melody() As String
        Get
            Return pMelody
        End Get
        Set(ByVal Value As String)
            pMelody = Value
        End Set
    End Property

    ''' <summary>
    ''' Lazily built for the current pSongID and cached. Unlike Titles, the object is always
    ''' constructed here; with ID 0 its constructor simply skips the query, leaving an empty list.
    ''' </summary>
    Public Property mySongBiblerefs() As SongBiblerefs
        Get
            If IsNothing(pBiblerefs) Then
                pBiblerefs = New SongBiblerefs(pSongID)
            End If
            Return pBiblerefs
        End Get
        Set(ByVal Value As SongBiblerefs)
            pBiblerefs = Value
        End Set
    End Property

    ''' <summary>
    ''' Same lazy pattern as mySongBiblerefs. Authors are read once for the song ID in effect at the
    ''' first read.
    ''' </summary>
    Public Property mySongAuthors() As SongAuthors
        Get
            If IsNothing(pAuthors) Then
                pAuthors = New SongAuthors(pSongID)
            End If
            Return pAuthors
        End Get
        Set(ByVal Value As SongAuthors)
            pAuthors = Value
        End Set
    End Property


    ''' <summary>
    ''' Same lazy pattern. A SongID assigned after the first read is ignored until Topics is set to
    ''' Nothing or replaced.
    ''' </summary>
    Public Property Topics() As SongTopics
        Get
            If IsNothing(pTopics) Then
                pTopics = New SongTopics(pSongID)
            End If
            Return pTopics
        End Get
        Set(ByVal Value As SongTopics)
            pTopics = Value
        End Set
    End Property

    ''' <summary>
    ''' Lazily built for the current song ID. Building it with a non-zero ID also resets the shared
    ''' curIcons collection in the SongLinks constructor.
    ''' </summary>
    Public Property SLinks() As SongLinks
        Get
            If IsNothing(pSongLinks) Then
                pSongLinks = New SongLinks(pSongID)
            End If
            Return pSongLinks
        End Get
        Set(ByVal Value As SongLinks)
            pSongLinks = Value
        End Set
    End Property

    ''' <summary>
    ''' Same lazy pattern as the other related lists, keyed on pSongID at the moment of the first
    ''' read.
    ''' </summary>
    Public Property mySongLibraries() As SongLibraries
        Get
            If IsNothing(pLibraries) Then
                pLibraries = New SongLibraries(pSongID)
            End If
            Return pLibraries
        End Get
        Set(ByVal Value As SongLibraries)
            pLibraries = Value
        End Set
    End Property

    Public Property UseImage() As Boolean
        Get
            Return pUseImage
        End Get
        Set(ByVal Value As Boolean)
            pUseImage = Value
        End Set
    End Property

    Public Property Images() As PMPart
        Get
            Return pimages
        End Get
        Set(ByVal Value As PMPart)
            pimages = Value
        End Set
    End Property


    ''' <summary>
    ''' Same rule as Titles: ID 0 gives a cached empty collection, and any other ID runs
    ''' getChordAnnots once.
    ''' </summary>
    Public Property chordAnnots() As Collection
        Get
            If IsNothing(pChordAnnots) Then
                If pSongID = 0 Then
                    pChordAnnots = New Collection
                Else
                    getChordAnnots()
                End If
            End If
            Return pChordAnnots
        End Get
        Set(ByVal Value As Collection)
            pChordAnnots = Value
        End Set
    End Property

    Public Property AudioPath() As String
        Get
            Return pAudioPath
        End Get
        Set(ByVal Value As String)
            pAudioPath = Value
        End Set
    End Property

    Public Property Notes() As String
        Get
            Return pNotes
        End Get
        Set(ByVal Value As String)
            pNotes = Value
        End Set
    End Property

    Public Property fSize() As Single
        Get
            Return pfSize
        End Get
        Set(ByVal Value As Single)
            pfSize = Value
        End Set
    End Property

    Public Property CurrentTitle() As String
        Get
            Return pCurrentTitle
        End Get
        Set(ByVal Value As String)
            pCurrentTitle = Value
        End Set
    End Property


    ''' <summary>
    ''' Fills pTitles from the getSongTitles procedure, taking the first column of each row as one
    ''' title in returned order.
    ''' </summary>
    Private Sub getTitles()

        Using curcon As New VistaDBConnection(dbConnections.curConString)
            Dim cmd As New VistaDBCommand
            curcon.Open()

            cmd.Connection = curcon
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "getSongTitles"

            ' The collection is created before the query runs. A failed query therefore still
            ' leaves an empty or partial collection cached, and Titles does not retry.
            pTitles = New Collection

            Try

                cmd.Parameters.Add("@SongID", VistaDB.VistaDBType.Int)
                cmd.Parameters(0).Value = pSongID

                Dim vdb As VistaDBDataReader = cmd.ExecuteReader
                While vdb.Read()
                    pTitles.Add(vdb.GetString(0))
                End While
                vdb.Close()

            Catch ex As Exception
                gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
            End Try

        End Using

    End Sub

    ''' <summary>
    ''' Fills pChordAnnots from the getChordAnnots procedure, using the text in column 1 as the item
    ''' and column 0's ID as the key.
    ''' </summary>
    Private Sub getChordAnnots()

        Using curcon As New VistaDBConnection(dbConnections.curConString)
            Dim cmd As New VistaDBCommand
            curcon.Open()

            cmd.Connection = curcon
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "getChordAnnots"

            pChordAnnots = New Collection

            Try

                cmd.Parameters.Add("@SongID", VistaDB.VistaDBType.Int)
                cmd.Parameters(0).Value = pSongID

                Dim vdb As VistaDBDataReader = cmd.ExecuteReader
                While vdb.Read()
                    ' A VB Collection rejects a duplicate key with an error. If two rows share an
                    ' ID, the Catch shows the message and only the rows before the duplicate
                    ' remain.
                    pChordAnnots.Add(vdb.GetString(1), vdb.GetInt32(0).ToString)
                End While
                vdb.Close()

            Catch ex As Exception
                gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")

            End Try

        End Using

    End Sub

    ''' <summary>
    ''' A Biblerefs list filled with one Bible entry per BibleLink row of the song. Book names are
    ''' localised to the current user's language.
    ''' </summary>
    Public Class SongBiblerefs
        Inherits Biblerefs

        Public Sub New(ByVal pSongID As Integer)

            ' Any non-zero ID counts as True, so 0 skips the database entirely and leaves the list
            ' empty.
            If pSongID Then
                Using curcon As New VistaDBConnection(dbConnections.curConString)
                    Dim cmd As New VistaDBCommand
                    curcon.Open()
                    cmd.Connection = curcon
                    Dim dr As VistaDBDataReader
                    Dim mybref As Bible

                    cmd.CommandType = CommandType.Text


                    ' Only the book-description column changes between languages; any language
                    ' other than French or German uses BookDesc. All three queries keep the same
                    ' column order, so the reads by index below work for each.
                    Select Case CurrentUser.UserLanguage
                        Case "French"
                            cmd.CommandText = "Select BibleLink.BookID, Bible.BookDescFr, BibleLink.Chapter, BibleLink.Verses from BibleLi" _
                            & "nk inner join Bible on BibleLink.BookID = Bible.BookID and BibleLink.SongID = @SongID"
                        Case "German"
                            cmd.CommandText = "Select BibleLink.BookID, Bible.BookDescGer, BibleLink.Chapter, BibleLink.Verses from BibleLi" _
                            & "nk inner join Bible on BibleLink.BookID = Bible.BookID and BibleLink.SongID = @SongID"
                        Case Else
                            cmd.CommandText = "Select BibleLink.BookID, Bible.BookDesc, BibleLink.Chapter, BibleLink.Verses from BibleLi" _
                            & "nk inner join Bible on BibleLink.BookID = Bible.BookID and BibleLink.SongID = @SongID"
                    End Select
                    cmd.Parameters.Add("@SongID", VistaDB.VistaDBType.Int).Value = pSongID

                    Try
                        dr = cmd.ExecuteReader
                        While dr.Read

                            mybref = New Bible
                            With mybref
                                .BookID = dr.GetInt32(0)
                                .BookDesc = dr.GetString(1)
                                ' The chapter is read as text and converted with CInt. Text that
                                ' is not a number raises an error, which the Catch handles by
                                ' stopping the load and keeping the entries added so far.
                                .Chapter = CInt(dr.GetString(2))
                                .Verses = dr.GetString(3)

                                ' Example: book "John", chapter 3 and verses "16" give "John
                                ' 3:16". With empty verses the result is just "John 3".
                                .BibleString = .BookDesc & " " & .Chapter

                                If .Verses <> "" Then
                                    .BibleString &= ":" & .Verses
                                End If
                            End With
                            Add(mybref)
                        End While
                        dr.Close()

                    Catch ex As Exception
                        gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
                    End Try

                End Using
            End If

        End Sub
    End Class

    ''' <summary>
    ''' An Authors list filled from AllAuthors rows linked to the song through AuthorLink.
    ''' </summary>
    Public Class SongAuthors
        Inherits Authors

        Public Sub New(ByVal pSongID As Integer)

            If pSongID Then
                Using curcon As New VistaDBConnection(dbConnections.curConString)
                    Dim cmd As New VistaDBCommand
                    curcon.Open()
                    cmd.Connection = curcon
                    Dim dr As VistaDBDataReader
                    Dim myAuthor As Author

                    cmd.CommandType = CommandType.Text
                    ' AllAuthors.* is read by position. Columns 0 to 3 must be the ID, the full
                    ' name, the forename and the surname in that order, or the fields below are
                    ' filled from the wrong columns.
                    cmd.CommandText = "Select AllAuthors.* from AllAuthors inn" _
                    & "er join AuthorLink on AllAuthors.AuthorID = AuthorLink.AuthorID and AuthorLink.SongID = @SongID"
                    cmd.Parameters.Add("@SongID", VistaDB.VistaDBType.Int).Value = pSongID

                    Try
                        dr = cmd.ExecuteReader
                        While dr.Read

                            myAuthor = New Author
                            With myAuthor
                                .AuthorID = dr.GetInt32(0)
                                .AuthorName = dr.GetString(1)
                                .Forename = dr.GetString(2)
                                .Surname = dr.GetString(3)
                            End With
                            Add(myAuthor)
                        End While
                        dr.Close()
                    Catch ex As Exception
                        gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
                    End Try

                End Using
            End If

        End Sub

    End Class

    ''' <summary>
    ''' A typed list of Topic objects built on CollectionBase and loaded from the getSongTopics
    ''' procedure. Item, Add and IndexOf cast to and from Topic over the untyped inner List.
    ''' </summary>
    Public Class SongTopics
        Inherits CollectionBase

        Public Sub New(ByVal pSongID As Integer)

            ' A zero ID leaves the list empty with no query; any other value loads that song's
            ' topics in the order the procedure returns them.
            If pSongID Then
                Using curcon As New VistaDBConnection(dbConnections.curConString)
                    Dim cmd As New VistaDBCommand
                    Dim myTopic As Topic
                    curcon.Open()
                    cmd.Connection = curcon
                    cmd.CommandType = CommandType.StoredProcedure
                    cmd.CommandText = "getSongTopics"

                    Try

                        cmd.Parameters.Add("@SongID", VistaDB.VistaDBType.Int)
                        cmd.Parameters(0).Value = pSongID

                        Dim vdb As VistaDBDataReader = cmd.ExecuteReader
                        While vdb.Read()
                            myTopic = New Topic
                            ' Column 0 is the topic ID and column 1 its description; both are read
                            ' by position.
                            myTopic.TopicID = vdb.GetInt32(0)
                            myTopic.TopicDesc = vdb.GetString(1)
                            Add(myTopic)
                        End While
                        vdb.Close()

                    Catch ex As Exception
                        gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
                    End Try
                End Using
            End If

        End Sub


        ''' <summary>
        ''' Indexes are zero-based positions in the inner list. The getter's cast assumes every
        ''' stored item is a Topic, which holds when items are added only through Add.
        ''' </summary>
        Default Public Property Item(ByVal index As Integer) As Topic
            Get
                Return CType(List.Item(index), Topic)
            End Get
            Set(ByVal Value As Topic)
                List.Item(index) = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns -1 when the topic is not in the list; objects are matched by their Equals, which
        ''' is reference equality unless Topic overrides it.
        ''' </summary>
        Public Function IndexOf(ByVal value As Topic) As Integer
            Return (List.IndexOf(value))
        End Function

        ''' <summary>
        ''' Returns the zero-based position at which the topic was appended.
        ''' </summary>
        Public Function Add(ByVal value As Topic) As Integer
            Return (List.Add(value))
        End Function

        Public Function Remove(ByVal value As Topic) As Integer
            List.Remove(value)
        End Function


    End Class

    ''' <summary>
    ''' A typed list of LinkIcon objects. Rows from the getSongLinks procedure are first read into a
    ''' DataTable while the connection is open, and the LinkIcon objects are built after it closes.
    ''' An error in either stage is shown to the user.
    ''' </summary>
    Public Class SongLinks
        Inherits CollectionBase

        Public Sub New(ByVal pSongID As Integer)

            If pSongID Then
                Try
                    Dim SLdt As New DataTable

                    Using curcon As New VistaDBConnection(dbConnections.curConString)
                        Dim cmd As New VistaDBCommand

                        curcon.Open()
                        ' Query errors here are shown to the user. The table stays empty and the
                        ' song shows no links.
                        Try

                            cmd.Connection = curcon
                            cmd.CommandType = CommandType.StoredProcedure
                            cmd.CommandText = "getSongLinks"

                            With cmd
                                ' Clearing the parameters first means the command holds exactly
                                ' one parameter, the song ID.
                                .Parameters.Clear()
                                .Parameters.Add("@songID", VistaDB.VistaDBType.Int).Value = pSongID
                            End With

                            Dim dAdapt As New VistaDBDataAdapter(cmd)
                            ' Fill pulls every returned row into SLdt at once, so the loop below
                            ' works on the rows in memory without the connection.
                            dAdapt.Fill(SLdt)

                        Catch ex As Exception
                            gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
                        End Try

                        curcon.Close()

                    End Using
                    Dim myLink As LinkIcon
                    ' Replaces the shared curIcons with an empty collection every time links are
                    ' loaded for a non-zero song ID. Nothing in this constructor adds to it.
                    curIcons = New Collection
                    For Each row As DataRow In SLdt.Rows
                        myLink = New LinkIcon

                        ' The icon column must hold a byte array. A null there fails the cast, and
                        ' the outer Catch then ends the loop with only the links built so far.
                        myLink.al = CType(row("LinkIcon"), Byte())
                        ' The icon ID is taken from the third column by position, while every
                        ' other field is read by column name. Changing the procedure's column
                        ' order would affect only this field.
                        myLink.iconID = CInt(row(2))
                        myLink.LinkID = CInt(row("LinkID"))
                        myLink.iconGUID = row("iconGUID").ToString
                        myLink.LinkName = CStr(row("LinkName").ToString)
                        myLink.LinkURL = CStr(row("LinkURL").ToString)
                        ' CBool converts the CanAssign and CanEdit values into the two permission
                        ' flags on each link.
                        myLink.canAssignIcon = CBool(row("CanAssign"))
                        myLink.canEditSongLink = CBool(row("CanEdit"))
                        Add(myLink)
                    Next
                Catch ex As Exception
                    gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
                End Try

            End If
        End Sub

        ''' <summary>
        ''' Zero-based typed access over the inner List. As with SongTopics, the cast assumes only
        ''' LinkIcon objects were added.
        ''' </summary>
        Default Public Property Item(ByVal index As Integer) As LinkIcon
            Get
                Return CType(List.Item(index), LinkIcon)
            End Get
            Set(ByVal Value As LinkIcon)
                List.Item(index) = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns -1 when the link is not present.
        ''' </summary>
        Public Function IndexOf(ByVal value As LinkIcon) As Integer
            Return (List.IndexOf(value))
        End Function

        ''' <summary>
        ''' Returns the zero-based position of the appended link.
        ''' </summary>
        Public Function Add(ByVal value As LinkIcon) As Integer
            Return (List.Add(value))
        End Function

        Public Function Remove(ByVal value As LinkIcon) As Integer
            List.Remove(value)
        End Function


    End Class


    ''' <summary>
    ''' A Libraries list holding one entry per distinct book and song number that lists the song in
    ''' the SongBook table.
    ''' </summary>
    Public Class SongLibraries
        Inherits Libraries


        Public Sub New(ByVal pSongID As Integer)

            If pSongID Then
                Using curcon As New VistaDBConnection(dbConnections.curConString)
                    Dim cmd As New VistaDBCommand
                    Dim mylibrary As Library
                    Dim dr As VistaDBDataReader

                    curcon.Open()
                    cmd.Connection = curcon
                    cmd.CommandType = CommandType.Text
                    ' DISTINCT works on the song number together with the trimmed book name. The
                    ' same number in two books gives two entries, and repeated identical rows give
                    ' one.
                    cmd.CommandText = "Select DISTINCT SongNo, RTRIM(BookName) as BookName from" _
                      & " SongBook where SongID = @SongID"
                    cmd.Parameters.Add("@SongID", VistaDB.VistaDBType.Int).Value = pSongID

                    Try
                        dr = cmd.ExecuteReader
                        While dr.Read

                            mylibrary = New Library
                            With mylibrary
                                .librarySongNo = dr.GetString(0)
                                .BookName = dr.GetString(1)

                                ' Example: book "Hymns" with number "12" gives the label "Hymns
                                ' (No. 12)". An empty number gives just "Hymns".
                                If .librarySongNo <> "" Then
                                    .LibName = .BookName & " (No. " & .librarySongNo & ")"
                                Else
                                    .LibName = .BookName
                                End If
                            End With

                            Add(mylibrary)
                        End While

                        dr.Close()
                    Catch ex As Exception
                        gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
                    End Try
                End Using
            End If
        End Sub
    End Class


End Class
