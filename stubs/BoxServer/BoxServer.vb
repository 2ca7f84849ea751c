' Stand-in for the song-box web service (PM5userSoap), which can't be had here: a small working
' server for the operations the program calls, keeping everything in one data folder:
'   accounts.xml                      accounts (salted password hash, account type, storage allowance)
'   users\<id>\songs\<songid>.xml     each uploaded song, the program's own data set as sent
'   users\<id>\playlists\<plid>.xml   each uploaded playlist (tables Playlist and PLDetails)
'   users\<id>\files\...              page images and annotation files, as uploaded
'   icons\<guid>.xml                  link icons (the icon calls carry no user, so they are server-wide)
'   publisher\songs, \files, \icons   publisher songs, laid out as above (empty unless filled by hand)
'   version.txt                       the latest-version answer (default 1.0.0.0)
'   updates\<file>                    update downloads, served by name at /updates/ on the box's port
' Subscriptions and vouchers are billing: a new account is "Registered" (unpaid, no uploads), a
' voucher is always refused, and only BoxStore.SetAccountType, called by a test, sets a paid type.
Imports System.IO
Imports System.Security.Cryptography
Imports System.ServiceModel
Imports System.Text
Imports MibeVel.PM5WebService

Namespace BoxServer

    Public NotInheritable Class BoxStore
        ' The address the program's app.config gives for the song box.
        Public Const DefaultUrl As String = "http://127.0.0.1:8732/PM5WebService.asmx"
        Friend Shared ReadOnly Gate As New Object

        ''' <summary>Hosts the box on the data in folder at url and returns the open host.</summary>
        Public Shared Function Start(folder As String, Optional url As String = DefaultUrl) As ServiceHost
            Dim binding As New BasicHttpBinding With {.MaxReceivedMessageSize = Integer.MaxValue, .MaxBufferSize = Integer.MaxValue,
                .SendTimeout = TimeSpan.FromMinutes(10), .ReceiveTimeout = TimeSpan.FromMinutes(10)}
            binding.ReaderQuotas.MaxArrayLength = Integer.MaxValue
            binding.ReaderQuotas.MaxStringContentLength = Integer.MaxValue
            binding.ReaderQuotas.MaxNameTableCharCount = Integer.MaxValue
            binding.ReaderQuotas.MaxDepth = 64
            Dim host As New ServiceHost(New BoxService(folder), New Uri(url))
            host.AddServiceEndpoint(GetType(PM5userSoap), binding, "")
            host.Open()
            ServeUpdates(Path.Combine(Path.GetFullPath(folder), "updates"), url)
            Return host
        End Function

        ' Update downloads: the files of dir, served by name under /updates/ on the box's port (on any
        ' host name, as the service's own listener is bound).
        Private Shared Sub ServeUpdates(dir As String, url As String)
            Dim listener As New Net.HttpListener
            listener.Prefixes.Add("http://+:" & New Uri(url).Port & "/updates/")
            listener.Start()
            Dim serve As New Threading.Thread(
                Sub()
                    While listener.IsListening
                        Dim ctx As Net.HttpListenerContext = listener.GetContext()
                        Dim f As String = Path.Combine(dir, Path.GetFileName(ctx.Request.Url.LocalPath))
                        If File.Exists(f) Then
                            Dim bytes As Byte() = File.ReadAllBytes(f)
                            ctx.Response.ContentLength64 = bytes.Length
                            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
                        Else
                            ctx.Response.StatusCode = 404
                        End If
                        ctx.Response.Close()
                    End While
                End Sub) With {.IsBackground = True}
            serve.Start()
        End Sub

        ''' <summary>
        ''' Billing, for tests only: sets the account type of user (e.g. "Standard", "Power User") and
        ''' optionally its storage allowance in MB (-1: the type's own). False when there is no such user.
        ''' </summary>
        Public Shared Function SetAccountType(folder As String, user As String, type As String, Optional storageMB As Integer = -1) As Boolean
            SyncLock Gate
                Dim box As New BoxService(folder)
                Dim t As DataTable = box.LoadAccounts()
                Dim r As DataRow = BoxService.AccountByName(t, user)
                If r Is Nothing Then Return False
                r("UserType") = type
                r("StorageMB") = storageMB
                box.SaveAccounts(t)
                Return True
            End SyncLock
        End Function
    End Class

    <ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single)>
    Public Class BoxService
        Implements PM5userSoap

        Private ReadOnly Root As String

        Public Sub New(folder As String)
            Root = Path.GetFullPath(folder)
            Directory.CreateDirectory(Root)
        End Sub

#Region "Accounts"
        Friend Function LoadAccounts() As DataTable
            Dim f As String = Path.Combine(Root, "accounts.xml")
            Dim ds As New DataSet("Accounts")
            If File.Exists(f) Then
                ds.ReadXml(f, XmlReadMode.ReadSchema)
            Else
                Dim t As DataTable = ds.Tables.Add("Account")
                t.Columns.Add("UserID", GetType(Integer))
                For Each c In {"Username", "Salt", "PassHash", "Forename", "Surname", "Email", "DisplayName", "UserType"}
                    t.Columns.Add(c, GetType(String))
                Next
                t.Columns.Add("StorageMB", GetType(Integer))
                t.Columns.Add("CreateDate", GetType(Date))
            End If
            Return ds.Tables("Account")
        End Function

        Friend Sub SaveAccounts(t As DataTable)
            t.DataSet.WriteXml(Path.Combine(Root, "accounts.xml"), XmlWriteMode.WriteSchema)
        End Sub

        Friend Shared Function AccountByName(t As DataTable, name As String) As DataRow
            For Each r As DataRow In t.Rows
                If String.Equals(CStr(r("Username")), Trim(name), StringComparison.OrdinalIgnoreCase) Then Return r
            Next
            Return Nothing
        End Function

        Private Function Account(userID As Integer) As DataRow
            For Each r As DataRow In LoadAccounts().Rows
                If CInt(r("UserID")) = userID Then Return r
            Next
            Return Nothing
        End Function

        Private Shared Function Hash(salt As String, pass As String) As String
            Using sha As SHA256 = SHA256.Create()
                Return BitConverter.ToString(sha.ComputeHash(Encoding.UTF8.GetBytes(salt & pass))).Replace("-", "")
            End Using
        End Function

        Private Shared Function AllowanceMB(r As DataRow) As Integer
            If Not r.IsNull("StorageMB") AndAlso CInt(r("StorageMB")) >= 0 Then Return CInt(r("StorageMB"))
            Select Case CStr(r("UserType"))
                Case "Registered", "Expired"
                    Return 0
                Case "Power User", "Publisher"
                    Return 10000
                Case Else
                    Return 2000
            End Select
        End Function

        ' Everything stored for the user, in bytes.
        Private Function UsedBytes(userID As Integer) As Long
            Dim d As String = UserDir(userID)
            If Not Directory.Exists(d) Then Return 0
            Return Directory.GetFiles(d, "*", SearchOption.AllDirectories).Sum(Function(f) New FileInfo(f).Length)
        End Function

        ' Why the user may not store extraBytes more, or Nothing when he may.
        Private Function UploadRefusal(userID As Integer, extraBytes As Long) As String
            Dim r As DataRow = Account(userID)
            If r Is Nothing Then Return "Unknown account"
            If CStr(r("UserType")) = "Registered" OrElse CStr(r("UserType")) = "Expired" Then
                Return "Your account type does not include storage on the Box - please upgrade your subscription"
            End If
            If UsedBytes(userID) + extraBytes > AllowanceMB(r) * 1048576L Then
                Return "Maximum storage reached - either delete some songs or upgrade your subscription"
            End If
            Return Nothing
        End Function

        Private Function NextId(kind As String) As Integer
            Dim f As String = Path.Combine(Root, kind & ".lastid")
            Dim n As Integer = If(File.Exists(f), CInt(File.ReadAllText(f).Trim), 0) + 1
            File.WriteAllText(f, n.ToString)
            Return n
        End Function
#End Region

#Region "Folders and data sets"
        Private Function UserDir(userID As Integer) As String
            Return Path.Combine(Root, "users", userID.ToString)
        End Function

        Private Function SongFile(userID As Integer, songID As Integer) As String
            Return Path.Combine(UserDir(userID), "songs", songID & ".xml")
        End Function

        Private Function PLFile(userID As Integer, plID As Integer) As String
            Return Path.Combine(UserDir(userID), "playlists", plID & ".xml")
        End Function

        Private Function FilesDir(userID As Integer) As String
            Return Path.Combine(UserDir(userID), "files")
        End Function

        Private Function PubDir(part As String) As String
            Return Path.Combine(Root, "publisher", part)
        End Function

        Private Shared Function LoadDs(f As String) As DataSet
            Dim ds As New DataSet
            ds.ReadXml(f, XmlReadMode.ReadSchema)
            Return ds
        End Function

        Private Shared Sub SaveDs(ds As DataSet, f As String)
            Directory.CreateDirectory(Path.GetDirectoryName(f))
            ds.WriteXml(f, XmlWriteMode.WriteSchema)
        End Sub

        ' The numbers of the data sets kept in dir (files named <number>.xml).
        Private Shared Function StoredIds(dir As String) As List(Of Integer)
            Dim ids As New List(Of Integer)
            If Directory.Exists(dir) Then
                For Each f In Directory.GetFiles(dir, "*.xml")
                    Dim n As Integer
                    If Integer.TryParse(Path.GetFileNameWithoutExtension(f), n) Then ids.Add(n)
                Next
            End If
            ids.Sort()
            Return ids
        End Function

        Private Shared Function Field(r As DataRow, name As String) As Object
            If r.Table.Columns.Contains(name) Then Return r(name)
            Return DBNull.Value
        End Function

        ' The last change of a song or playlist row: MaintDate, else CreateDate, else Date.MinValue.
        Private Shared Function Changed(r As DataRow) As Date
            For Each c In {"MaintDate", "CreateDate"}
                If Not IsDBNull(Field(r, c)) Then Return CDate(r(c))
            Next
            Return Date.MinValue
        End Function

        ' A file of dir named by the client's relative path (either slash), or Nothing when the path
        ' leaves dir.
        Private Shared Function SafePath(dir As String, rel As String) As String
            If String.IsNullOrEmpty(rel) Then Return Nothing
            Dim sep As Char = Path.DirectorySeparatorChar
            Dim baseDir As String = Path.GetFullPath(dir).TrimEnd(sep) & sep
            Dim full As String = Path.GetFullPath(Path.Combine(baseDir, rel.Replace("\"c, sep).Replace("/"c, sep).TrimStart(sep)))
            Return If(full.StartsWith(baseDir), full, Nothing)
        End Function

        Private Shared Function ReadFile(dir As String, rel As String) As Byte()
            Dim f As String = SafePath(dir, rel)
            If f Is Nothing OrElse Not File.Exists(f) Then Return Nothing
            Return File.ReadAllBytes(f)
        End Function

        Private Shared Function SongRow(ds As DataSet) As DataRow
            If ds Is Nothing OrElse Not ds.Tables.Contains("Song") OrElse ds.Tables("Song").Rows.Count = 0 Then Return Nothing
            Return ds.Tables("Song").Rows(0)
        End Function

        ' The files a song's data set names, as the program uploads them: page images by ImgPath,
        ' page and chord annotations under Annotations\.
        Private Shared Function SongFiles(ds As DataSet) As List(Of String)
            Dim l As New List(Of String)
            If ds.Tables.Contains("Images") Then
                For Each r As DataRow In ds.Tables("Images").Rows
                    If Convert.ToString(Field(r, "ImgPath")) <> "" Then l.Add(CStr(r("ImgPath")))
                    If Convert.ToString(Field(r, "imgAnnotation")) <> "" Then l.Add("Annotations\" & CStr(r("imgAnnotation")))
                Next
            End If
            If ds.Tables.Contains("ChordAnnots") Then
                For Each r As DataRow In ds.Tables("ChordAnnots").Rows
                    If Convert.ToString(Field(r, "pageAnnotation")) <> "" Then l.Add("Annotations\" & CStr(r("pageAnnotation")))
                Next
            End If
            Return l
        End Function

        ' The answer for a song that is not there: the tables the program reads, all empty.
        Private Shared Function NoSong() As DataSet
            Dim ds As New DataSet
            For Each t In {"Song", "Images", "ChordAnnots", "SongLinks"}
                ds.Tables.Add(t)
            Next
            Return ds
        End Function

        ' The user's song with this GUID, or 0.
        Private Function FindSong(userID As Integer, guid As String) As Integer
            For Each id In StoredIds(Path.Combine(UserDir(userID), "songs"))
                Dim s As DataRow = SongRow(LoadDs(SongFile(userID, id)))
                If s IsNot Nothing AndAlso String.Equals(Convert.ToString(Field(s, "songGUID")).Trim, Trim(guid), StringComparison.OrdinalIgnoreCase) Then Return id
            Next
            Return 0
        End Function

        ' The song list of the box screen: column 2 is the GUID, SongSize is in KB.
        Private Shared Function SongList() As DataTable
            Dim t As New DataTable("Songs")
            t.Columns.Add("SongID", GetType(Integer))
            t.Columns.Add("DefaultTitle", GetType(String))
            t.Columns.Add("songGUID", GetType(String))
            t.Columns.Add("Author", GetType(String))
            t.Columns.Add("SongSize", GetType(Integer))
            t.Columns.Add("CreateDate", GetType(Date))
            t.Columns.Add("MaintDate", GetType(Date))
            t.Columns.Add("pubsong", GetType(Integer))
            Return t
        End Function

        Private Shared Sub AddSongs(t As DataTable, songsDir As String, filesDir As String, pubsong As Integer)
            For Each id In StoredIds(songsDir)
                Dim ds As DataSet = LoadDs(Path.Combine(songsDir, id & ".xml"))
                Dim s As DataRow = SongRow(ds)
                If s Is Nothing Then Continue For
                Dim bytes As Long = 0
                For Each f In SongFiles(ds)
                    Dim full As String = SafePath(filesDir, f)
                    If full IsNot Nothing AndAlso File.Exists(full) Then bytes += New FileInfo(full).Length
                Next
                Dim d As Date = Changed(s)
                t.Rows.Add(id, Field(s, "DefaultTitle"), Field(s, "songGUID"), Field(s, "Author"), CInt(Math.Ceiling(bytes / 1024)),
                           Field(s, "CreateDate"), If(d = Date.MinValue, DBNull.Value, CObj(d)), pubsong)
            Next
        End Sub

        Private Function Listing(userID As Integer, withOwn As Boolean) As DataSet
            Dim t As DataTable = SongList()
            If withOwn Then AddSongs(t, Path.Combine(UserDir(userID), "songs"), FilesDir(userID), 0)
            AddSongs(t, PubDir("songs"), PubDir("files"), 1)
            t.DefaultView.Sort = "DefaultTitle"
            Dim ds As New DataSet
            ds.Tables.Add(t.DefaultView.ToTable())
            Return ds
        End Function

        ' Link icons in the column order the program reads them by: image, GUID, name, URL, CanAssign.
        Private Shared Function IconTable() As DataTable
            Dim t As New DataTable("LinkIcons")
            t.Columns.Add("LinkIcon", GetType(Byte()))
            t.Columns.Add("iconGUID", GetType(String))
            t.Columns.Add("defaultName", GetType(String))
            t.Columns.Add("defaultURL", GetType(String))
            t.Columns.Add("CanAssign", GetType(Boolean))
            Dim ds As New DataSet
            ds.Tables.Add(t)
            Return t
        End Function

        Private Shared Function IsIconName(guid As String) As Boolean
            Return guid <> "" AndAlso guid.All(Function(c) Char.IsLetterOrDigit(c) OrElse c = "-"c OrElse c = "{"c OrElse c = "}"c)
        End Function

        ' The icons named in guids, a list the program joins as a','b.
        Private Shared Function Icons(dir As String, guids As String) As DataSet
            Dim t As DataTable = IconTable()
            For Each g In Convert.ToString(guids).Split({","c}, StringSplitOptions.RemoveEmptyEntries)
                g = g.Trim("'"c, " "c)
                Dim f As String = Path.Combine(dir, g & ".xml")
                If IsIconName(g) AndAlso File.Exists(f) Then t.ImportRow(LoadDs(f).Tables(0).Rows(0))
            Next
            Return t.DataSet
        End Function
#End Region

#Region "Account calls"
        Public Function PM5Register(strUser As String, strPass As String, strfname As String, strsname As String, stremail As String, strDispName As String) As String Implements PM5userSoap.PM5Register
            If Trim(strUser) = "" Then Return "Please enter a username."
            If String.IsNullOrEmpty(strPass) Then Return "Please enter a password."
            If Not Convert.ToString(stremail).Contains("@") Then Return "Please enter a valid email address."
            SyncLock BoxStore.Gate
                Dim t As DataTable = LoadAccounts()
                If AccountByName(t, strUser) IsNot Nothing Then Return "The username " & Trim(strUser) & " is already taken."
                Dim salt As String = Guid.NewGuid.ToString("N")
                t.Rows.Add(NextId("user"), Trim(strUser), salt, Hash(salt, strPass), strfname, strsname, stremail, strDispName, "Registered", -1, Now)
                SaveAccounts(t)
            End SyncLock
            Return "Success"
        End Function

        ' id, name, account type, email; a single non-numeric element when the login is refused.
        Public Function getUserDetailsPro(strUser As String, strPass As String, strDeviceName As String) As String() Implements PM5userSoap.getUserDetailsPro
            Dim r As DataRow = AccountByName(LoadAccounts(), strUser)
            If r Is Nothing OrElse CStr(r("PassHash")) <> Hash(CStr(r("Salt")), strPass) Then Return {"Invalid login"}
            Dim name As String = Convert.ToString(r("DisplayName"))
            If name = "" Then name = CStr(r("Username"))
            Return {r("UserID").ToString, name, CStr(r("UserType")), Convert.ToString(r("Email"))}
        End Function

        ' Allowance in MB, used in bytes.
        Public Function MyStorage(intUserID As Integer, encryptString As String) As DataSet Implements PM5userSoap.MyStorage
            Dim t As New DataTable("Storage")
            t.Columns.Add("Allowance", GetType(Integer))
            t.Columns.Add("Used", GetType(Long))
            Dim r As DataRow = Account(intUserID)
            If r IsNot Nothing Then t.Rows.Add(AllowanceMB(r), UsedBytes(intUserID))
            Dim ds As New DataSet
            ds.Tables.Add(t)
            Return ds
        End Function

        Public Function getPMAFversion(encryptString As String) As String Implements PM5userSoap.getPMAFversion
            Dim f As String = Path.Combine(Root, "version.txt")
            If File.Exists(f) AndAlso File.ReadAllText(f).Trim <> "" Then Return File.ReadAllText(f).Trim
            Return "1.0.0.0"
        End Function

        ' Vouchers are sold, so none is accepted: ok, can download, message, songbook name, songbook id.
        Public Function redeemSongbookVoucher(userID As Integer, sessionID As String, songbookVoucher As String, EncryptKey As String) As String() Implements PM5userSoap.redeemSongbookVoucher
            Return {"False", "False", "This voucher is not valid on this server: songbook vouchers are not sold here.", "", ""}
        End Function

        Public Function DownloadVoucherIDs(intSongbookID As Integer, intuserID As Integer, encryptString As String) As DataSet Implements PM5userSoap.DownloadVoucherIDs
            Dim ds As New DataSet
            Dim t As DataTable = ds.Tables.Add("SongbookSongs")
            t.Columns.Add("SongID", GetType(Integer))
            t.Columns.Add("DefaultTitle", GetType(String))
            t.Columns.Add("SongGUID", GetType(String))
            t.Columns.Add("MaintDate", GetType(Date))
            Return ds
        End Function
#End Region

#Region "Songs and files"
        Public Function PublisherOnlySongs(intUserID As Integer, encryptString As String) As DataSet Implements PM5userSoap.PublisherOnlySongs
            Return Listing(intUserID, False)
        End Function

        Public Function PublisherSongs(intUserID As Integer, encryptString As String) As DataSet Implements PM5userSoap.PublisherSongs
            Return Listing(intUserID, True)
        End Function

        ' The stored song's last change, or no date when the user has no song with this GUID.
        Public Function DuplicateDate(intUserID As Integer, strGUID As String, EncryptKey As String) As Date Implements PM5userSoap.DuplicateDate
            Dim id As Integer = FindSong(intUserID, strGUID)
            If id = 0 Then Return Nothing
            Return Changed(SongRow(LoadDs(SongFile(intUserID, id))))
        End Function

        ' intOverwrite as the program uses it: 0 keeps a stored copy, 1 replaces it when older, else replaces.
        Public Function InsertSong(intUserID As Integer, ds As DataSet, intOverwrite As Integer) As String Implements PM5userSoap.InsertSong
            Dim s As DataRow = SongRow(ds)
            If s Is Nothing Then Return "No song was sent"
            Dim title As String = Convert.ToString(Field(s, "DefaultTitle"))
            SyncLock BoxStore.Gate
                Dim refusal As String = UploadRefusal(intUserID, 0)
                If refusal IsNot Nothing Then Return refusal & ": " & title
                Dim id As Integer = FindSong(intUserID, Convert.ToString(Field(s, "songGUID")))
                Dim msg As String = "Song added: "
                If id > 0 Then
                    If intOverwrite = 0 Then Return "Duplicate song not uploaded: " & title
                    If intOverwrite = 1 AndAlso Changed(s) <= Changed(SongRow(LoadDs(SongFile(intUserID, id)))) Then Return "Duplicate song not newer, not uploaded: " & title
                    msg = "Song updated: "
                Else
                    id = NextId("song")
                End If
                If Not s.Table.Columns.Contains("PMBoxID") Then s.Table.Columns.Add("PMBoxID", GetType(Integer))
                s("PMBoxID") = id
                SaveDs(ds, SongFile(intUserID, id))
                Return msg & title
            End SyncLock
        End Function

        Public Function DownloadSong(thisSongID As Integer, intuserID As Integer, encryptString As String) As DataSet Implements PM5userSoap.DownloadSong
            Dim f As String = SongFile(intuserID, thisSongID)
            Return If(File.Exists(f), LoadDs(f), NoSong())
        End Function

        Public Function DownloadPubSongsNew(thisSongID As Integer, intuserID As Integer, encryptString As String) As DataSet Implements PM5userSoap.DownloadPubSongsNew
            Dim f As String = Path.Combine(PubDir("songs"), thisSongID & ".xml")
            Return If(File.Exists(f), LoadDs(f), NoSong())
        End Function

        ' Removes the song and the files no other song of the user names.
        Public Function DeleteSong(intUserID As Integer, intSongID As Integer, EncryptKey As String) As String Implements PM5userSoap.DeleteSong
            SyncLock BoxStore.Gate
                Dim f As String = SongFile(intUserID, intSongID)
                If Not File.Exists(f) Then Return "Song not found"
                Dim gone As List(Of String) = SongFiles(LoadDs(f))
                File.Delete(f)
                Dim kept As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
                For Each id In StoredIds(Path.Combine(UserDir(intUserID), "songs"))
                    kept.UnionWith(SongFiles(LoadDs(SongFile(intUserID, id))))
                Next
                For Each g In gone
                    Dim full As String = SafePath(FilesDir(intUserID), g)
                    If Not kept.Contains(g) AndAlso full IsNot Nothing AndAlso File.Exists(full) Then File.Delete(full)
                Next
                Return "Song deleted"
            End SyncLock
        End Function

        Public Function UploadFile(request As UploadFileRequest) As UploadFileResponse Implements PM5userSoap.UploadFile
            If request.f Is Nothing Then Return New UploadFileResponse("No file was sent")
            Dim target As String = SafePath(FilesDir(request.intUserID), request.fileName)
            If target Is Nothing Then Return New UploadFileResponse("Invalid file name: " & request.fileName)
            SyncLock BoxStore.Gate
                Dim refusal As String = UploadRefusal(request.intUserID, request.f.Length - If(File.Exists(target), New FileInfo(target).Length, 0))
                If refusal IsNot Nothing Then Return New UploadFileResponse(refusal)
                Directory.CreateDirectory(Path.GetDirectoryName(target))
                File.WriteAllBytes(target, request.f)
            End SyncLock
            Return New UploadFileResponse("OK")
        End Function

        ' No file gives no bytes, which the program reports as not found on the server.
        Public Function DownloadFile(request As DownloadFileRequest) As DownloadFileResponse Implements PM5userSoap.DownloadFile
            Return New DownloadFileResponse(ReadFile(FilesDir(request.intUserID), request.fileName))
        End Function

        Public Function DownloadPubFile(request As DownloadPubFileRequest) As DownloadPubFileResponse Implements PM5userSoap.DownloadPubFile
            Return New DownloadPubFileResponse(ReadFile(PubDir("files"), request.fileName))
        End Function
#End Region

#Region "Link icons"
        Public Function getExistingIconGUIDS(EncryptKey As String) As String Implements PM5userSoap.getExistingIconGUIDS
            Dim dir As String = Path.Combine(Root, "icons")
            If Not Directory.Exists(dir) Then Return ""
            Return String.Join(",", Directory.GetFiles(dir, "*.xml").Select(Function(f) Path.GetFileNameWithoutExtension(f)))
        End Function

        ' Stores each icon by its GUID; answers the GUIDs it could not store, comma-separated.
        Public Function UploadLinkIcons(dsIcon As DataSet, EncryptKey As String) As String Implements PM5userSoap.UploadLinkIcons
            Dim failed As New List(Of String)
            SyncLock BoxStore.Gate
                For Each r As DataRow In dsIcon.Tables(0).Rows
                    Dim guid As String = Convert.ToString(Field(r, "iconGUID")).Trim
                    Try
                        If Not IsIconName(guid) OrElse IsDBNull(Field(r, "LinkIcon")) Then Throw New InvalidDataException(guid)
                        Dim t As DataTable = IconTable()
                        t.Rows.Add(r("LinkIcon"), guid, Convert.ToString(Field(r, "defaultName")), Convert.ToString(Field(r, "defaultURL")),
                                   IsDBNull(Field(r, "CanAssign")) OrElse CBool(r("CanAssign")))
                        SaveDs(t.DataSet, Path.Combine(Root, "icons", guid & ".xml"))
                    Catch ex As Exception
                        failed.Add(guid)
                    End Try
                Next
            End SyncLock
            Return String.Join(",", failed)
        End Function

        Public Function DownloadIcons(thisIconGuids As String, encryptString As String) As DataSet Implements PM5userSoap.DownloadIcons
            Return Icons(Path.Combine(Root, "icons"), thisIconGuids)
        End Function

        Public Function DownloadPubIcons(thisIconGuids As String, encryptString As String) As DataSet Implements PM5userSoap.DownloadPubIcons
            Return Icons(PubDir("icons"), thisIconGuids)
        End Function
#End Region

#Region "Playlists"
        ' A playlist of the same name is replaced; the entries' songs travel by GUID.
        Public Function InsertPlaylist(intUserID As Integer, ds As DataSet, EncryptKey As String, strDeviceName As String) As String Implements PM5userSoap.InsertPlaylist
            If ds Is Nothing OrElse Not ds.Tables.Contains("Playlist") OrElse ds.Tables("Playlist").Rows.Count = 0 Then Return "No playlist was sent"
            Dim p As DataRow = ds.Tables("Playlist").Rows(0)
            Dim name As String = Convert.ToString(Field(p, "PLName"))
            SyncLock BoxStore.Gate
                Dim refusal As String = UploadRefusal(intUserID, 0)
                If refusal IsNot Nothing Then Return refusal & ": " & name
                Dim id As Integer = 0
                Dim msg As String = "Playlist uploaded: "
                For Each n In StoredIds(Path.Combine(UserDir(intUserID), "playlists"))
                    If String.Equals(Convert.ToString(LoadDs(PLFile(intUserID, n)).Tables("Playlist").Rows(0)("PLName")), name, StringComparison.OrdinalIgnoreCase) Then
                        id = n
                        msg = "Playlist updated: "
                    End If
                Next
                If id = 0 Then id = NextId("playlist")
                For Each c In {"PLID:I", "userid:I", "UploadDate:D", "DeviceName:S", "MaintDate:D"}
                    Dim parts() As String = c.Split(":"c)
                    If Not p.Table.Columns.Contains(parts(0)) Then p.Table.Columns.Add(parts(0), If(parts(1) = "I", GetType(Integer), If(parts(1) = "D", GetType(Date), GetType(String))))
                Next
                p("PLID") = id
                p("userid") = intUserID
                p("UploadDate") = Now
                p("DeviceName") = strDeviceName
                If p.IsNull("MaintDate") Then p("MaintDate") = Field(p, "CreateDate")
                SaveDs(ds, PLFile(intUserID, id))
                Return msg & name
            End SyncLock
        End Function

        ' Column 0 is the id and column 2 the name, as the box screen reads them.
        Public Function MyPlaylists(intUserID As Integer, encryptString As String) As DataSet Implements PM5userSoap.MyPlaylists
            Dim t As New DataTable("Playlists")
            t.Columns.Add("PLID", GetType(Integer))
            t.Columns.Add("userid", GetType(Integer))
            t.Columns.Add("PLName", GetType(String))
            t.Columns.Add("CreateDate", GetType(Date))
            t.Columns.Add("MaintDate", GetType(Date))
            t.Columns.Add("UploadDate", GetType(Date))
            t.Columns.Add("DeviceName", GetType(String))
            For Each id In StoredIds(Path.Combine(UserDir(intUserID), "playlists"))
                Dim p As DataRow = LoadDs(PLFile(intUserID, id)).Tables("Playlist").Rows(0)
                t.Rows.Add(id, intUserID, Field(p, "PLName"), Field(p, "CreateDate"), Field(p, "MaintDate"), Field(p, "UploadDate"), Field(p, "DeviceName"))
            Next
            Dim ds As New DataSet
            ds.Tables.Add(t)
            Return ds
        End Function

        ' The entries (with their Title) in playlist order; the call names no user, and ids are unique.
        Public Function MyPlaylistDtls(intPLID As Integer, encryptString As String) As DataSet Implements PM5userSoap.MyPlaylistDtls
            Dim ds As New DataSet
            Dim users As String = Path.Combine(Root, "users")
            If Directory.Exists(users) Then
                For Each d In Directory.GetDirectories(users)
                    Dim f As String = Path.Combine(d, "playlists", intPLID & ".xml")
                    If File.Exists(f) Then
                        Dim v As DataView = LoadDs(f).Tables("PLDetails").DefaultView
                        If v.Table.Columns.Contains("posn") Then v.Sort = "posn"
                        ds.Tables.Add(v.ToTable())
                        Return ds
                    End If
                Next
            End If
            ds.Tables.Add("PLDetails").Columns.Add("Title", GetType(String))
            Return ds
        End Function

        Public Function DownloadPlaylist(intPLID As Integer, intuserID As Integer, encryptString As String) As DataSet Implements PM5userSoap.DownloadPlaylist
            Dim f As String = PLFile(intuserID, intPLID)
            If File.Exists(f) Then Return LoadDs(f)
            Dim ds As New DataSet
            ds.Tables.Add("Playlist")
            ds.Tables.Add("PLDetails")
            Return ds
        End Function

        Public Function DeletePlaylist(intUserID As Integer, intPLID As Integer, EncryptKey As String) As String Implements PM5userSoap.DeletePlaylist
            SyncLock BoxStore.Gate
                Dim f As String = PLFile(intUserID, intPLID)
                If Not File.Exists(f) Then Return "Playlist not found"
                File.Delete(f)
                Return "Playlist deleted"
            End SyncLock
        End Function
#End Region

#Region "Operations the program never calls"
        Public Function getPMProversion(encryptString As String) As String Implements PM5userSoap.getPMProversion
            Throw New NotSupportedException("Not offered by this stand-in.")
        End Function

        Public Function getPMEssversion(encryptString As String) As String Implements PM5userSoap.getPMEssversion
            Throw New NotSupportedException("Not offered by this stand-in.")
        End Function

        Public Function UpdateUserSongs(EncryptKey As String) As String Implements PM5userSoap.UpdateUserSongs
            Throw New NotSupportedException("Not offered by this stand-in.")
        End Function

        Public Function DownloadPubSongs(thisSongID As Integer, intuserID As Integer, encryptString As String) As DataSet Implements PM5userSoap.DownloadPubSongs
            Throw New NotSupportedException("Not offered by this stand-in.")
        End Function

        Public Function UploadPubLinkIcons(dsIcon As DataSet, EncryptKey As String) As String Implements PM5userSoap.UploadPubLinkIcons
            Throw New NotSupportedException("Not offered by this stand-in.")
        End Function

        Public Function UserID(strUser As String, strPass As String) As Integer Implements PM5userSoap.UserID
            Throw New NotSupportedException("Not offered by this stand-in.")
        End Function

        Public Function Username(strUser As String, strPass As String) As String Implements PM5userSoap.Username
            Throw New NotSupportedException("Not offered by this stand-in.")
        End Function

        Public Function UserDetails(strUser As String, strPass As String) As String() Implements PM5userSoap.UserDetails
            Throw New NotSupportedException("Not offered by this stand-in.")
        End Function

        Public Function MySongs(intUserID As Integer) As DataSet Implements PM5userSoap.MySongs
            Throw New NotSupportedException("Not offered by this stand-in.")
        End Function

        Public Function InsertSongwithTot(intUserID As Integer, ds As DataSet, intOverwrite As Integer, lnSize As Long) As String Implements PM5userSoap.InsertSongwithTot
            Throw New NotSupportedException("Not offered by this stand-in.")
        End Function

        Public Function validatekey(intUserID As Integer, strKey As String, EncryptKey As String) As Boolean Implements PM5userSoap.validatekey
            Throw New NotSupportedException("Not offered by this stand-in.")
        End Function
#End Region
    End Class

    Public Module Program
        ' mono BoxServer.exe [dataFolder]: serves the data in dataFolder (default ./boxdata) until stdin
        ' closes or the process is killed.
        Public Sub Main(args As String())
            Dim host As ServiceHost = BoxStore.Start(If(args.Length > 0, args(0), "boxdata"))
            Console.WriteLine("listening on " & BoxStore.DefaultUrl)
            While Console.In.ReadLine() IsNot Nothing
            End While
            host.Close()
        End Sub
    End Module
End Namespace
