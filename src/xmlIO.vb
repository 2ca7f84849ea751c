' Moves song data between the VistaDB database and a folder of XML files, and copies picture and
' annotation files between that folder and picFolder. Export queries each song table with a
' caller-supplied SQL tail and writes non-empty results to <backupFolder>\data. It hands the files
' to zipFunctions helpers, along with a Package opened on zipFunctions.curZipFile. Import runs in
' stages: the XML files are merged into Import* staging tables, songs lacking a GUID get one, and
' topic and Bible strings are rebuilt. InsertSongs then copies the staged rows into the live
' tables in one transaction, matching them by songGUID, and libraries and pictures follow. Every
' step reports through the shared pSaveValid/pcurError pair.
Imports System.IO
Imports System.IO.Packaging
Imports VistaDB
Imports VistaDB.Provider

Public Class xmlIO
    ''' <summary>
    ''' Shared success flag for every step. It starts True, and any caught failure sets it False
    ''' with the message in pcurError. Several methods set it back to True when they finish, so it
    ''' reflects the latest call rather than a whole run. The staged import methods test it before
    ''' each stage and stop once it is False.
    ''' </summary>
    Private pSaveValid As Boolean = True
    ''' <summary>
    ''' Root of the working folder: data XML lives under \data and picture files under \Pics.
    ''' Methods read it both through this field and through the backupFolder property, which return
    ''' the same value.
    ''' </summary>
    Private pBackupFolder As String
    ''' <summary>
    ''' Message of the most recent failure. Later failures overwrite it and a success never clears
    ''' it, so it is meaningful only while pSaveValid is False.
    ''' </summary>
    Private pcurError As String
    Private pSongXMLfile As String
    Private pBackupZipFolder As String
    ''' <summary>
    ''' When True, InsertSongs first deletes the songs listed in the global gDuplicateImportGUIDs,
    ''' and all of their dependent rows, before inserting the staged songs.
    ''' </summary>
    Private pOverwrite As Boolean
    ''' <summary>
    ''' When True, InsertSongs skips its first block, which derives the pps values and fills
    ''' defaults in ImportSongs, and goes straight to the transactional copy.
    ''' </summary>
    Private pboolPM5zip As Boolean
    ''' <summary>
    ''' When True, the staging inserts in getXMLSongs and the detail stagers are wrapped in IF
    ''' EXISTS against ImportSongIDs, so only rows whose SongID is listed there reach the Import
    ''' tables. When False, every row from the file is inserted.
    ''' </summary>
    Private pboolFilterApplies As Boolean = False
    Public Property boolFilterApplies() As Boolean
        Get
            Return pboolFilterApplies
        End Get
        Set(ByVal value As Boolean)
            pboolFilterApplies = value
        End Set
    End Property
    Public Property boolPM5zip() As Boolean
        Get
            Return pboolPM5zip
        End Get
        Set(ByVal value As Boolean)
            pboolPM5zip = value
        End Set
    End Property
    Public Property OverwriteDuplicate() As Boolean
        Get
            Return pOverwrite
        End Get
        Set(value As Boolean)
            pOverwrite = value
        End Set
    End Property
    Public Property backupZipFolder() As String
        Get
            Return pBackupZipFolder
        End Get
        Set(value As String)
            pBackupZipFolder = value
        End Set
    End Property
    Public Property SongXMLfile() As String
        Get
            Return pSongXMLfile
        End Get
        Set(ByVal value As String)
            pSongXMLfile = value
        End Set
    End Property
    Public Property curError() As String
        Get
            Return pcurError
        End Get
        Set(ByVal value As String)
            pcurError = value
        End Set
    End Property
    ''' <summary>
    ''' Callers may set this directly. That matters because ImportSelDetails, ImportLibraries and
    ''' the commit in InsertSongs all depend on its value at the moment they run.
    ''' </summary>
    Public Property SaveValid() As Boolean
        Get
            Return pSaveValid
        End Get
        Set(ByVal Value As Boolean)
            pSaveValid = Value
        End Set
    End Property

    ''' <summary>
    ''' Expected without a trailing backslash, since every path in the class is built by appending
    ''' "\data\..." or "\Pics\..." to this value.
    ''' </summary>
    Public Property backupFolder() As String
        Get
            Return pBackupFolder
        End Get
        Set(value As String)
            pBackupFolder = value
        End Set
    End Property

    ''' <summary>
    ''' Writes the same song tables as ExportSongs, but on the caller's connection string and
    ''' without adding the files to the zip package. strFilter is appended after each table name or
    ''' join, so it must be a clause such as "where SongID in (1,2)" whose columns resolve in every
    ''' one of these queries.
    ''' </summary>
    Public Sub ExportExternalSongs(strFilter As String, strCon As String)
        'This sub exports all songs without connection to Media Manager

        Try
            ' Creates <backupFolder>\data when missing, because the FileStream in WriteXmlToFile
            ' does not create directories.
            If My.Computer.FileSystem.DirectoryExists(pBackupFolder & "\data") = False Then
                My.Computer.FileSystem.CreateDirectory(pBackupFolder & "\data")
            End If
            ' Songs.xml is written first. If that step fails, pSaveValid is False and none of the
            ' later files are attempted.
            Call CreateExternalDatasets(backupFolder & "\data\Songs.xml", "select * from Songs " & strFilter, strCon)
            If pSaveValid Then
                Call CreateExternalDatasets(backupFolder & "\data\SongTitles.xml", "select * from SongTitles " & strFilter, strCon)
            End If

            If pSaveValid Then
                Call CreateExternalDatasets(backupFolder & "\data\SongImages.xml", "select * from SongImages " & strFilter, strCon)
            End If

            If pSaveValid Then
                ' Authors and topics are exported as names joined through the link tables rather
                ' than as IDs. The import side recreates them by name through AddAuthor and
                ' AddTopic, and distinct drops repeated link rows.
                Call CreateExternalDatasets(backupFolder & "\data\SongAuthors.xml", "select distinct SongID, Surname, Forename from AuthorLink inner join Author on AuthorLink.AuthorID = Author.AuthorID " & strFilter, strCon)
                ' These four calls run back to back, without testing pSaveValid between them, once
                ' the SongImages step has left it True.
                Call CreateExternalDatasets(backupFolder & "\data\SongTopics.xml", "select distinct SongID, Topic from TopicLink inner join Topics on TopicLink.TopicID = Topics.TopicID " & strFilter, strCon)
                Call CreateExternalDatasets(backupFolder & "\data\chordAnnotations.xml", "select * from songChordAnnots " & strFilter, strCon)
                Call CreateExternalDatasets(backupFolder & "\data\BibleRefs.xml", "select * from BibleLink " & strFilter, strCon)
                Call CreateExternalDatasets(backupFolder & "\data\SongLibs.xml", "select * from SongBook " & strFilter, strCon)
            End If
        Catch ex As Exception
            ' Only failures in creating the directory reach this handler, because
            ' CreateExternalDatasets catches its own errors.
            pSaveValid = False
            pcurError = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Runs one query on the given connection string and writes the resulting rows to strxmlPath. A
    ''' query that returns no rows writes no file. The import side tests FileExists before reading
    ''' the optional files, so an empty table simply has no file. Failures set pSaveValid False and
    ''' leave the files already written in place.
    ''' </summary>
    Private Sub CreateExternalDatasets(ByVal strxmlPath As String, ByVal StrQuery As String, ByVal strConString As String)
        'This function creates all the data tables for export

        Dim xDataSet As New DataSet

        Try
            ' SelectRows fills this fresh DataSet. Each query here has one SELECT, so the result
            ' is the single table at index 0.
            xDataSet = SelectRows(xDataSet, strConString, StrQuery)

            ' SelectRows returns Nothing after a failure, so this test skips writing instead of
            ' dereferencing the result.
            If Not xDataSet Is Nothing Then   'check writing tables to file
                If xDataSet.Tables(0).Rows.Count > 0 Then
                    Call WriteXmlToFile(xDataSet, strxmlPath)
                End If
            End If
        Catch ex As Exception
            pSaveValid = False
            pcurError = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Export used for the zip package. It covers the same tables as ExportExternalSongs on
    ''' dbConnections.curConString, and also passes every written file to zipFunctions.AddFileToZip.
    ''' Each file after Songs.xml runs only while pSaveValid is True, so the first failure ends the
    ''' export with its message left in pcurError.
    ''' </summary>
    Public Sub ExportSongs(ByVal strFilter As String)
        'This sub accepts a filter for which songs to export and then exports song details into a folder, ready for zipping and export
        'the parameter is actually an updated bit of SQL Code - to extract certain records only from the song dataset
        Try
            If My.Computer.FileSystem.DirectoryExists(pBackupFolder & "\data") = False Then
                My.Computer.FileSystem.CreateDirectory(pBackupFolder & "\data")
            End If
            ' The filter text follows the table name directly, e.g. "where SongID in(4,9)" gives
            ' "select * from Songs where SongID in(4,9)".
            Call CreateDatasets(backupFolder & "\data\Songs.xml", "select * from Songs " & strFilter)
            If pSaveValid Then
                Call CreateDatasets(backupFolder & "\data\SongTitles.xml", "select * from SongTitles " & strFilter)

            End If
            If pSaveValid Then
                ' Spaces in ImgPath are replaced by underscores in the exported rows only, e.g.
                ' "My Song\page 1.png" is written as "My_Song\page_1.png". The query names each
                ' column, so the file's column order is fixed here rather than by the table.
                Call CreateDatasets(backupFolder & "\data\SongImages.xml", "select SongID, REPLACE(ImgPath,' ','_') as ImgPath, Posn, imgAnnotation, JumpMark, JumpMarkType, musicKey from SongImages " & strFilter)

            End If
            If pSaveValid Then
                ' distinct collapses an author linked twice to the same song into one row, keyed
                ' by the SongID, Surname and Forename values.
                Call CreateDatasets(backupFolder & "\data\SongAuthors.xml", "select distinct SongID, Surname, Forename from AuthorLink inner join Author on AuthorLink.AuthorID = Author.AuthorID " & strFilter)
            End If
            If pSaveValid Then
                Call CreateDatasets(backupFolder & "\data\SongTopics.xml", "select distinct SongID, Topic from TopicLink inner join Topics on TopicLink.TopicID = Topics.TopicID " & strFilter)

            End If

            If pSaveValid Then
                Call CreateDatasets(backupFolder & "\data\chordAnnotations.xml", "select * from songChordAnnots " & strFilter)
            End If
            If pSaveValid Then
                Call CreateDatasets(backupFolder & "\data\BibleRefs.xml", "select * from BibleLink " & strFilter)
            End If
            If pSaveValid Then
                Call CreateDatasets(backupFolder & "\data\SongLibs.xml", "select * from SongBook " & strFilter)
            End If

        Catch ex As Exception
            pSaveValid = False
            pcurError = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Same as CreateExternalDatasets, but on dbConnections.curConString. After a successful write,
    ''' the XML file is passed to zipFunctions.AddFileToZip with "" and "/data" as the remaining
    ''' arguments.
    ''' </summary>
    Private Sub CreateDatasets(ByVal strxmlPath As String, ByVal StrQuery As String)
        'This function creates all the data tables for export

        Dim xDataSet As New DataSet
        Try
            ' dbConnections.curConString is read on every call, so all exported tables come from
            ' whichever connection string is current at that moment.
            xDataSet = SelectRows(xDataSet, dbConnections.curConString, StrQuery)

            If Not xDataSet Is Nothing Then   'check writing tables to file
                ' A table with no rows produces neither a file nor a zip entry, which is why the
                ' import side treats most files as optional.
                If xDataSet.Tables(0).Rows.Count > 0 Then
                    Call WriteXmlToFile(xDataSet, strxmlPath)
                    ' WriteXmlToFile catches its own exceptions, so this flag is the only sign of
                    ' a failed write, and a failed file is then not passed on for zipping.
                    If pSaveValid Then
                        'add file to backup zip file
                        zipFunctions.AddFileToZip(strxmlPath, "", "/data")
                    End If
                End If
            End If
        Catch ex As Exception
            pSaveValid = False
            pcurError = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Executes queryString and fills the passed DataSet. It returns that same object on success
    ''' and Nothing on any error, which it records in pSaveValid and pcurError. Fill opens and
    ''' closes the connection itself, so no explicit Open is needed, and the Using block disposes
    ''' the connection afterwards.
    ''' </summary>
    Private Function SelectRows(ByVal dataSet As DataSet, ByVal connectionString As String, ByVal queryString As String) As DataSet
        'This module executes a specified query and returns results in a dataset
        Dim adapter As VistaDBDataAdapter
        Try
            Using connection As New VistaDBConnection(connectionString)
                adapter = New VistaDBDataAdapter()
                adapter.SelectCommand = New VistaDBCommand(queryString, connection)
                ' On a fresh DataSet, Fill adds a table named "Table", which callers read as
                ' Tables(0).
                adapter.Fill(dataSet)
                Return dataSet
            End Using
        Catch ex As Exception
            pSaveValid = False
            pcurError = ex.Message
            Return Nothing
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Writes the DataSet's data as XML to strxmlPath, replacing any existing file because of
    ''' FileMode.Create. WriteXml is called with a stream and no XmlWriteMode, so no inline schema
    ''' is written, and the readers in this class rebuild the columns with XmlReadMode.InferSchema.
    ''' A failure while writing sets pSaveValid False, but a failure opening the stream propagates
    ''' to the caller's Try.
    ''' </summary>
    Private Sub WriteXmlToFile(ByVal thisDataSet As DataSet, ByVal strxmlPath As String)
        'This sub writes a dataset to an xml file
        If Not thisDataSet Is Nothing Then
            Dim writer As New System.IO.FileStream(strxmlPath, System.IO.FileMode.Create)
            Try
                thisDataSet.WriteXml(writer)
            Catch ex As Exception
                pSaveValid = False
                pcurError = ex.Message
            End Try
            ' The stream is closed after the Try, so a failed WriteXml still releases the file
            ' handle.
            writer.Close()
        End If
    End Sub
    ''' <summary>
    ''' Passes the picture and annotation files of the songs in strSongIDs to
    ''' zipFunctions.AddImageFileToZip, moving the progress bar from its current value up to 80.
    ''' strSongIDs goes inside "in(...)", so it must be a comma-separated list of numeric IDs. Files
    ''' missing from picFolder are skipped, and per-file errors are swallowed so one bad file does
    ''' not stop the rest.
    ''' </summary>
    Public Sub ExportSelPics(ByVal progBar As System.Windows.Forms.ProgressBar, ByVal strSongIDs As String)
        Dim strImgfileName As String
        Try

            'create the Pictures folder
            If My.Computer.FileSystem.DirectoryExists(pBackupFolder & "\Pics") = False Then
                My.Computer.FileSystem.CreateDirectory(pBackupFolder & "\Pics")
            End If
            ' One connection serves both the count and the image reader. The count reader is
            ' closed before the same command runs its second query.
            Using objSQLConn As New VistaDBConnection(dbConnections.curConString)
                Dim objSQLComm As New VistaDBCommand
                Dim intPicCount As Integer
                Dim intProgInc As Integer
                Dim sgInc As Double
                Dim sngCount As Double
                objSQLConn.Open()

                objSQLComm.Connection = objSQLConn
                objSQLComm.CommandType = CommandType.Text

                'count the pics
                objSQLComm.CommandText = "select count(SongID) from SongImages where SongID in(" & strSongIDs & ")"
                intPicCount = 0
                ' The bar gets whatever remains up to 80. ExportSelAnnots starts by setting the
                ' bar to 80 and covers 80 to 100.
                intProgInc = 80 - progBar.Value
                ' The count query yields one row and the loop keeps its value. intPicCount stays 0
                ' if the reader returns nothing.
                Dim sqlread As VistaDBDataReader = objSQLComm.ExecuteReader
                While sqlread.Read
                    intPicCount = sqlread.GetInt32(0)
                End While
                sqlread.Close()
                ' Zero pictures skips the division below and leaves the bar where it was.
                If intPicCount > 0 Then

                    ' Progress per picture row. For example, with the bar at 40 and 160 pictures,
                    ' 40 / 160 = 0.25, so the bar moves by 1 on every fourth picture.
                    sgInc = intProgInc / intPicCount
                    sngCount = 0
                    Try
                        objSQLComm.CommandText = "Select distinct ImgPath, imgAnnotation from SongImages where SongID in(" & strSongIDs & ")"
                        Dim sqlimgread As VistaDBDataReader = objSQLComm.ExecuteReader
                        ' One Package is opened for the whole loop and passed to each
                        ' AddImageFileToZip call. OpenOrCreate opens the package at
                        ' zipFunctions.curZipFile, or creates it if it does not exist.
                        Using zipPackage As Package = Packaging.Package.Open(zipFunctions.curZipFile, FileMode.OpenOrCreate, FileAccess.ReadWrite)

                            While sqlimgread.Read
                                Try
                                    strImgfileName = sqlimgread.GetString(0)
                                    ' Only files that exist under picFolder are passed on. A
                                    ' missing file is skipped without an error, but it still
                                    ' counts toward progress.
                                    If My.Computer.FileSystem.FileExists(picFolder & "\" & strImgfileName) Then
                                        Dim abspath As String = ""
                                        ' The folder part of ImgPath becomes a folder in the
                                        ' package. "Song12\verse.png" has its last "\" at position
                                        ' 7, which gives "/Song12" and a target of "/Pics/Song12".
                                        ' A bare "verse.png" has no "\", so it goes to "/Pics".
                                        Dim pos As Integer = InStrRev(strImgfileName, "\")
                                        If pos > 0 Then
                                            abspath = "/" & Left(strImgfileName, pos - 1)
                                        Else
                                            abspath = ""
                                        End If
                                        zipFunctions.AddImageFileToZip(zipPackage, picFolder & "\" & strImgfileName, "", "/Pics" & abspath)
                                    End If
                                    sngCount += sgInc
                                    ' Fractional increments build up until they reach at least 1,
                                    ' then CInt rounds them and the remainder is dropped. With an
                                    ' increment of 0.4, the third picture gives 1.2, the bar moves
                                    ' by 1 and the count restarts at 0. The 100 test keeps the
                                    ' value at or below 100, and DoEvents lets the bar repaint
                                    ' during the loop.
                                    If sngCount >= 1 Then
                                        If (progBar.Value + CInt(sngCount)) <= 100 Then
                                            progBar.Value += CInt(sngCount)
                                            Application.DoEvents()
                                        End If
                                        sngCount = 0
                                    End If
                                    ' DBNull in imgAnnotation means the picture has no annotation
                                    ' file. When one is named, it goes to "/Pics/Annotations"
                                    ' whatever subfolder the picture itself uses.
                                    If Not (sqlimgread.IsDBNull(1)) Then
                                        strImgfileName = sqlimgread.GetString(1)
                                        If My.Computer.FileSystem.DirectoryExists(backupFolder & "\Pics\Annotations") = False Then
                                            My.Computer.FileSystem.CreateDirectory(backupFolder & "\Pics\Annotations")
                                        End If
                                        If My.Computer.FileSystem.FileExists(picFolder & "\Annotations\" & strImgfileName) Then
                                            zipFunctions.AddImageFileToZip(zipPackage, picFolder & "\Annotations\" & strImgfileName, "", "/Pics/Annotations")
                                        End If
                                    End If
                                Catch ex As Exception

                                End Try
                            End While
                            Try
                                ' Close is called before the Using disposes the package, and any
                                ' error it raises is swallowed so the reader below is still
                                ' closed.
                                zipPackage.Close()
                            Catch ex As Exception
                            End Try
                        End Using
                        sqlimgread.Close()
                    Catch ex As Exception
                    End Try
                End If
            End Using
            ' Reached even when the inner Try swallowed a query or package error, so True here
            ' means only that the connection and count steps worked.
            pSaveValid = True
        Catch ex As Exception
            pcurError = ex.Message
            pSaveValid = False
        End Try
    End Sub
    ''' <summary>
    ''' Passes the page annotation files named in SongChordAnnots for the given songs to
    ''' zipFunctions.AddImageFileToZip under "/Pics/Annotations". It forces the progress bar to 80
    ''' and spreads the remaining 20 over the annotation rows, continuing from where ExportSelPics
    ''' stops. Missing files and per-file errors are skipped.
    ''' </summary>
    Public Sub ExportSelAnnots(ByVal progBar As System.Windows.Forms.ProgressBar, ByVal strSongIDs As String)
        Dim strImgFileName As String
        Try
            'create the Pictures folder
            If My.Computer.FileSystem.DirectoryExists(pBackupFolder & "\Pics") = False Then
                My.Computer.FileSystem.CreateDirectory(pBackupFolder & "\Pics")
            End If
            Using objSQLConn As New VistaDBConnection(dbConnections.curConString)
                Dim objSQLComm As New VistaDBCommand
                Dim intPicCount As Integer
                Dim intProgInc As Integer
                Dim sgInc As Double
                Dim sngCount As Double
                objSQLConn.Open()

                objSQLComm.Connection = objSQLConn
                objSQLComm.CommandType = CommandType.Text

                objSQLComm.CommandText = "select count(SongID) from SongChordAnnots where SongID in(" & strSongIDs & ")"
                intPicCount = 0
                ' Setting 80 first makes intProgInc always 20. For example, 40 annotations give
                ' 0.5 per row, so the bar moves by 1 on every second row.
                progBar.Value = 80
                intProgInc = 100 - progBar.Value
                Dim sqlread As VistaDBDataReader = objSQLComm.ExecuteReader
                While sqlread.Read
                    intPicCount = sqlread.GetInt32(0)
                End While
                sqlread.Close()
                If intPicCount > 0 Then
                    sgInc = intProgInc / intPicCount
                    sngCount = 0
                    Try
                        ' distinct means an annotation file shared by several pages or songs is
                        ' passed on only once.
                        objSQLComm.CommandText = "Select distinct pageAnnotation from SongChordAnnots where SongID in(" & strSongIDs & ")"
                        Dim sqlimgread As VistaDBDataReader = objSQLComm.ExecuteReader
                        Using zipPackage As Package = Packaging.Package.Open(zipFunctions.curZipFile, FileMode.OpenOrCreate, FileAccess.ReadWrite)
                            While sqlimgread.Read
                                Try
                                    strImgFileName = sqlimgread.GetString(0)
                                    ' Only names that exist as files under picFolder\Annotations
                                    ' are passed on; others are skipped silently.
                                    If My.Computer.FileSystem.FileExists(picFolder & "\Annotations\" & strImgFileName) Then
                                        If My.Computer.FileSystem.DirectoryExists(backupFolder & "\Pics\Annotations") = False Then
                                            My.Computer.FileSystem.CreateDirectory(backupFolder & "\Pics\Annotations")
                                        End If
                                        If My.Computer.FileSystem.FileExists(picFolder & "\Annotations\" & strImgFileName) Then
                                            zipFunctions.AddImageFileToZip(zipPackage, picFolder & "\Annotations\" & strImgFileName, "", "/Pics/Annotations")
                                        End If
                                    End If
                                    sngCount += sgInc
                                    If sngCount >= 1 Then
                                        If (progBar.Value + CInt(sngCount)) <= 100 Then
                                            progBar.Value += CInt(sngCount)
                                            Application.DoEvents()
                                        End If
                                        sngCount = 0
                                    End If
                                Catch ex As Exception
                                End Try
                            End While
                            Try
                                zipPackage.Close()
                            Catch ex As Exception
                            End Try
                        End Using
                        sqlimgread.Close()
                    Catch ex As Exception
                    End Try
                End If
            End Using
            ' As in ExportSelPics, True here does not mean every annotation was handled, because
            ' errors inside the loop are swallowed.
            pSaveValid = True
        Catch ex As Exception
            pcurError = ex.Message
            pSaveValid = False
        End Try
    End Sub

    ''' <summary>
    ''' Single-song form of ExportSelPics: it passes one song's pictures and annotation files to
    ''' zipFunctions.AddImageFileToZip, without a progress bar. intSongID is an Integer, so the SQL
    ''' built from it always holds a number.
    ''' </summary>
    Public Sub exportIndividualPic(intSongID As Integer)
        Dim strImgFileName As String
        Try
            'create the Pictures folder
            If My.Computer.FileSystem.DirectoryExists(pBackupFolder & "\Pics") = False Then
                My.Computer.FileSystem.CreateDirectory(pBackupFolder & "\Pics")
            End If
            Using objSQLConn As New VistaDBConnection(dbConnections.curConString)
                Dim objSQLComm As New VistaDBCommand
                objSQLConn.Open()

                objSQLComm.Connection = objSQLConn
                objSQLComm.CommandType = CommandType.Text

                Try
                    objSQLComm.CommandText = "Select distinct ImgPath, imgAnnotation from SongImages where SongID = " & intSongID
                    Dim sqlimgread As VistaDBDataReader = objSQLComm.ExecuteReader
                    Using zipPackage As Package = Packaging.Package.Open(zipFunctions.curZipFile, FileMode.OpenOrCreate, FileAccess.ReadWrite)

                        While sqlimgread.Read
                            Try
                                strImgFileName = sqlimgread.GetString(0)
                                ' The package folder is derived from ImgPath as in ExportSelPics,
                                ' e.g. "Song12\a.png" goes to "/Pics/Song12".
                                If My.Computer.FileSystem.FileExists(picFolder & "\" & strImgFileName) Then
                                    Dim abspath As String = ""
                                    Dim pos As Integer = InStrRev(strImgFileName, "\")
                                    If pos > 0 Then
                                        abspath = "/" & Left(strImgFileName, pos - 1)
                                    Else
                                        abspath = ""
                                    End If
                                    zipFunctions.AddImageFileToZip(zipPackage, picFolder & "\" & strImgFileName, "", "/Pics" & abspath)
                                End If

                                ' An annotation named on the image row is passed on only if its
                                ' file exists in picFolder\Annotations.
                                If Not (sqlimgread.IsDBNull(1)) Then
                                    strImgFileName = sqlimgread.GetString(1)
                                    If My.Computer.FileSystem.DirectoryExists(backupFolder & "\Pics\Annotations") = False Then
                                        My.Computer.FileSystem.CreateDirectory(backupFolder & "\Pics\Annotations")
                                    End If
                                    If My.Computer.FileSystem.FileExists(picFolder & "\Annotations\" & strImgFileName) Then
                                        zipFunctions.AddImageFileToZip(zipPackage, picFolder & "\Annotations\" & strImgFileName, "", "/Pics/Annotations")
                                    End If
                                End If
                            Catch ex As Exception

                            End Try
                        End While
                        Try
                            zipPackage.Close()
                        Catch ex As Exception
                        End Try
                    End Using
                    sqlimgread.Close()
                Catch ex As Exception

                End Try

            End Using
            ' Set even if the inner query or package step failed, because that failure was
            ' swallowed.
            pSaveValid = True
        Catch ex As Exception
            pcurError = ex.Message
            pSaveValid = False
        End Try
    End Sub
    ''' <summary>
    ''' Single-song form of ExportSelAnnots, without progress reporting. Each annotation named for
    ''' the song that exists in picFolder\Annotations is passed on with "/Pics/Annotations" as its
    ''' folder.
    ''' </summary>
    Public Sub exportIndividualAnnot(intSongID As Integer)
        Dim strImgFileName As String
        Try
            'create the Pictures folder
            If My.Computer.FileSystem.DirectoryExists(pBackupFolder & "\Pics") = False Then
                My.Computer.FileSystem.CreateDirectory(pBackupFolder & "\Pics")
            End If
            Using objSQLConn As New VistaDBConnection(dbConnections.curConString)
                Dim objSQLComm As New VistaDBCommand
                objSQLConn.Open()

                objSQLComm.Connection = objSQLConn
                objSQLComm.CommandType = CommandType.Text

                Try
                    ' intSongID is an Integer, so the WHERE clause always compares against a
                    ' number.
                    objSQLComm.CommandText = "Select distinct pageAnnotation from SongChordAnnots where SongID = " & intSongID
                    Dim sqlimgread As VistaDBDataReader = objSQLComm.ExecuteReader
                    Using zipPackage As Package = Packaging.Package.Open(zipFunctions.curZipFile, FileMode.OpenOrCreate, FileAccess.ReadWrite)
                        While sqlimgread.Read
                            Try
                                strImgFileName = sqlimgread.GetString(0)
                                If My.Computer.FileSystem.FileExists(picFolder & "\Annotations\" & strImgFileName) Then
                                    If My.Computer.FileSystem.DirectoryExists(backupFolder & "\Pics\Annotations") = False Then
                                        My.Computer.FileSystem.CreateDirectory(backupFolder & "\Pics\Annotations")
                                    End If
                                    If My.Computer.FileSystem.FileExists(picFolder & "\Annotations\" & strImgFileName) Then
                                        zipFunctions.AddImageFileToZip(zipPackage, picFolder & "\Annotations\" & strImgFileName, "", "/Pics/Annotations")
                                    End If
                                End If
                            Catch ex As Exception
                            End Try
                        End While
                        Try
                            zipPackage.Close()
                        Catch ex As Exception
                        End Try
                    End Using
                    sqlimgread.Close()
                Catch ex As Exception
                End Try

            End Using
            ' Set whether or not any file was found, so callers cannot tell an empty result from a
            ' successful one.
            pSaveValid = True
        Catch ex As Exception
            pcurError = ex.Message
            pSaveValid = False
        End Try
    End Sub

    ''' <summary>
    ''' Copies the picture files named in ImportSongImages, for songs present in ImportSongs, from
    ''' &lt;backupFolder&gt;\Pics into picFolder. It therefore reads what getXMLSongs and
    ''' getXMLSongImages staged. Each name is checked with IsInsideFolder against both the source
    ''' and the target folder. CopyFile is called without overwrite, so a file already in picFolder
    ''' raises an error inside the per-row Try and the existing file is kept.
    ''' </summary>
    Public Sub importSelPics(ByVal progBar As System.Windows.Forms.ProgressBar)
        'This sub attempts to import pictures from previously extracted Pictures folder into the media directory
        'And adds the files to the ImporSongImages table
        'The actual records are created as the XML songs are imported
        Dim picFname As String
        Dim songPicFolder As String
        Try
            ' Only the backup root is created here. If no files were extracted into Pics, every
            ' FileExists test below is False and nothing is copied.
            If My.Computer.FileSystem.DirectoryExists(pBackupFolder) = False Then
                My.Computer.FileSystem.CreateDirectory(pBackupFolder)
            End If
            Using objSQLConn As New VistaDBConnection(dbConnections.curConString)
                Dim objSQLComm As New VistaDBCommand
                Dim intPicCount As Integer
                Dim intProgInc As Integer
                Dim sgInc As Double
                Dim sngCount As Double
                objSQLConn.Open()

                objSQLComm.Connection = objSQLConn
                objSQLComm.CommandType = CommandType.Text

                'count the pics
                objSQLComm.CommandText = "select count(SongID) from ImportSongImages where SongID in(select distinct SongID from ImportSongs)"
                intPicCount = 0
                ' Same split as ExportSelPics: this stage moves the bar up to 80, and
                ' importSelAnnots covers 80 to 100.
                intProgInc = 80 - progBar.Value
                Dim sqlread As VistaDBDataReader = objSQLComm.ExecuteReader
                While sqlread.Read
                    intPicCount = sqlread.GetInt32(0)
                End While
                sqlread.Close()
                If intPicCount > 0 Then
                    sgInc = intProgInc / intPicCount
                    sngCount = 0
                    objSQLComm.CommandText = "Select distinct ImgPath, imgAnnotation from ImportSongImages where SongID in(select distinct SongID from ImportSongs)"
                    Dim sqlimgread As VistaDBDataReader = objSQLComm.ExecuteReader

                    While sqlimgread.Read
                        Try
                            picFname = sqlimgread.GetString(0)
                            ' Both checks must pass: the target must lie under picFolder and the
                            ' source under <backupFolder>\Pics. "Song12\a.png" resolves inside
                            ' both, while "..\..\a.png" does not and the row is skipped, though it
                            ' still counts toward progress.
                            If IsInsideFolder(picFolder, picFolder & "\" & picFname) AndAlso IsInsideFolder(pBackupFolder & "\Pics", pBackupFolder & "\Pics\" & picFname) Then
                                Dim posn As Integer
                                ' Only the first folder level is created. For "Song12\a.png",
                                ' InStr finds "\" at position 7, so songPicFolder is "Song12".
                                posn = InStr(picFname, "\")
                                If posn > 0 Then
                                    songPicFolder = Mid(picFname, 1, posn - 1)
                                    'attempt to create the song pics folder
                                    If My.Computer.FileSystem.DirectoryExists(picFolder & "\" & songPicFolder) = False Then
                                        My.Computer.FileSystem.CreateDirectory(picFolder & "\" & songPicFolder)
                                    End If
                                End If

                                ' The exact "\Pics\" path is tried first and the "\pics\" spelling
                                ' second, so at most one copy is made per row.
                                If My.Computer.FileSystem.FileExists(pBackupFolder & "\Pics\" & picFname) Then
                                    My.Computer.FileSystem.CopyFile(pBackupFolder & "\Pics\" & picFname, picFolder & "\" & picFname)
                                ElseIf My.Computer.FileSystem.FileExists(pBackupFolder & "\pics\" & picFname) Then
                                    'fix for previous incorrectly created pm5 folder - only used in this case
                                    My.Computer.FileSystem.CopyFile(pBackupFolder & "\pics\" & picFname, picFolder & "\" & picFname)
                                End If
                            End If
                            ' Progress accumulates as on export: fractions build up and are
                            ' applied once they reach 1, e.g. 0.25 per picture moves the bar on
                            ' every fourth row.
                            sngCount += sgInc
                            If sngCount >= 1 Then
                                progBar.Value += CInt(sngCount)
                                sngCount = 0
                                Application.DoEvents()
                            End If
                            ' The annotation file named on the image row is copied into
                            ' picFolder\Annotations under the same containment checks. A missing
                            ' file in the backup is not an error.
                            If Not (sqlimgread.IsDBNull(1)) Then
                                'copy animation files as well
                                picFname = sqlimgread.GetString(1)
                                If IsInsideFolder(picFolder & "\Annotations", picFolder & "\Annotations\" & picFname) AndAlso IsInsideFolder(pBackupFolder & "\Pics\Annotations", pBackupFolder & "\Pics\Annotations\" & picFname) AndAlso My.Computer.FileSystem.FileExists(pBackupFolder & "\Pics\Annotations\" & picFname) Then
                                    My.Computer.FileSystem.CopyFile(pBackupFolder & "\Pics\Annotations\" & picFname, picFolder & "\Annotations\" & picFname)
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                    End While
                    sqlimgread.Close()
                End If
            End Using
            ' Set True once the loop ends, because per-row failures such as an already existing
            ' target file are swallowed.
            pSaveValid = True
        Catch ex As Exception
            pcurError = ex.Message
            pSaveValid = False
        End Try
    End Sub
    ''' <summary>
    ''' Copies the page annotation files listed in ImportSongChordAnnots, for staged songs, from
    ''' &lt;backupFolder&gt;\Pics\Annotations into picFolder\Annotations, moving the bar from 80 to
    ''' 100. Names are checked with IsInsideFolder against both folders. Existing target files are
    ''' left alone, because CopyFile does not overwrite them.
    ''' </summary>
    Public Sub importSelAnnots(ByVal progBar As System.Windows.Forms.ProgressBar)
        'This sub attempts to import animated pictures from previously extracted Pictures folder into the media directory
        Dim picFname As String
        Try
            If My.Computer.FileSystem.DirectoryExists(pBackupFolder) = False Then
                My.Computer.FileSystem.CreateDirectory(pBackupFolder)
            End If
            Using objSQLConn As New VistaDBConnection(dbConnections.curConString)
                Dim objSQLComm As New VistaDBCommand
                Dim intPicCount As Integer
                Dim intProgInc As Integer
                Dim sgInc As Double
                Dim sngCount As Double
                objSQLConn.Open()

                objSQLComm.Connection = objSQLConn
                objSQLComm.CommandType = CommandType.Text

                'Transfer animated images from backup folder to current image folder=================
                'count the pics
                objSQLComm.CommandText = "select count(SongID) from ImportSongChordAnnots where SongID in(select distinct SongID from ImportSongs)"
                intPicCount = 0
                ' Forcing 80 gives 20 steps to share, e.g. 10 annotations move the bar by 2 each.
                progBar.Value = 80
                intProgInc = 100 - progBar.Value
                Dim sqlread As VistaDBDataReader = objSQLComm.ExecuteReader
                While sqlread.Read
                    intPicCount = sqlread.GetInt32(0)
                End While
                sqlread.Close()
                If intPicCount > 0 Then
                    sgInc = intProgInc / intPicCount
                    sngCount = 0
                    objSQLComm.CommandText = "Select distinct pageAnnotation from ImportSongChordAnnots where SongID in(select distinct SongID from ImportSongs)"
                    Dim sqlimgread As VistaDBDataReader = objSQLComm.ExecuteReader

                    While sqlimgread.Read
                        Try
                            picFname = sqlimgread.GetString(0)
                            'Attempt to create the Annotations folder
                            If My.Computer.FileSystem.DirectoryExists(pBackupFolder & "\Pics\Annotations") = False Then
                                My.Computer.FileSystem.CreateDirectory(pBackupFolder & "\Pics\Annotations")
                            End If
                            ' All three conditions must hold. The containment checks block names
                            ' that resolve outside either Annotations folder, and the existence
                            ' check skips names with no file in the backup.
                            If IsInsideFolder(picFolder & "\Annotations", picFolder & "\Annotations\" & picFname) AndAlso IsInsideFolder(pBackupFolder & "\Pics\Annotations", pBackupFolder & "\Pics\Annotations\" & picFname) AndAlso My.Computer.FileSystem.FileExists(pBackupFolder & "\Pics\Annotations\" & picFname) Then
                                My.Computer.FileSystem.CopyFile(pBackupFolder & "\Pics\Annotations\" & picFname, picFolder & "\Annotations\" & picFname)
                            End If
                            sngCount += sgInc
                            If sngCount >= 1 Then
                                progBar.Value += CInt(sngCount)
                                sngCount = 0
                                Application.DoEvents()
                            End If
                        Catch ex As Exception
                        End Try
                    End While
                    sqlimgread.Close()
                End If
            End Using
            pSaveValid = True
        Catch ex As Exception
            pcurError = ex.Message
            pSaveValid = False
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when filePath, after GetFullPath resolves any "." and ".." parts, lies
    ''' under baseFolder. The base always ends in a separator, so "C:\Media" does not accept
    ''' "C:\MediaOld\a.png". "C:\Media\..\a.png" resolves to "C:\a.png" and is rejected. The prefix
    ''' test ignores case, as Windows paths do.
    ''' </summary>
    Private Function IsInsideFolder(ByVal baseFolder As String, ByVal filePath As String) As Boolean
        'checks that a file path resolves to a location within the given folder
        Dim basePath As String = Path.GetFullPath(baseFolder & "\")
        ' Ensures the trailing separator that the StartsWith test depends on.
        If Not basePath.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            basePath &= Path.DirectorySeparatorChar
        End If
        Return Path.GetFullPath(filePath).StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
    End Function
    ''' <summary>
    ''' Loads an XML file and appends its rows to the table returned by strQuery, calling Update
    ''' once per row. Columns are matched by position, not by name. The file is read before the Try,
    ''' so a missing or malformed file throws to the caller instead of setting pSaveValid.
    ''' </summary>
    Private Sub ReadXML(ByVal strxmlPath As String, ByVal objSQLConn As VistaDBConnection, ByVal strQuery As String)
        Dim objDTAdpt As VistaDBDataAdapter
        Dim srcDataSet As New DataSet
        Dim dtDest As DataTable
        Dim rowDest As DataRow
        Dim rowSource As DataRow
        Dim destDataSet As New DataSet("ImportSongs")
        srcDataSet.ReadXml(strxmlPath)
        Try
            objDTAdpt = New VistaDBDataAdapter(strQuery, objSQLConn)
            ' The destination rows loaded by Fill are Unchanged, so Update sends only the newly
            ' added rows.
            objDTAdpt.Fill(destDataSet, "ImportSongs")
            For Each rowSource In srcDataSet.Tables(0).Rows
                dtDest = destDataSet.Tables(0)
                rowDest = dtDest.NewRow
                ' Source column i goes to destination column i. With 3 file columns and 5 table
                ' columns, columns 0 to 2 are copied and columns 3 and 4 keep their defaults; file
                ' columns beyond the table's count are ignored.
                For i As Integer = 0 To dtDest.Columns.Count - 1
                    If i <= srcDataSet.Tables(0).Columns.Count - 1 Then
                        rowDest(i) = rowSource(i)
                    End If
                Next
                dtDest.Rows.Add(rowDest)
                ' The command builder attached to the adapter supplies the INSERT that Update
                ' uses. Because Update runs inside the loop, a failure part-way leaves the rows
                ' already written in the table.
                Dim cb As New VistaDBCommandBuilder(objDTAdpt)
                objDTAdpt.Update(destDataSet, "ImportSongs")
            Next
            ' pSaveValid becomes True only after every row has been written.
            pSaveValid = True
        Catch ex As Exception
            pSaveValid = False
            pcurError = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Gives every ImportSongs row whose songGUID is NULL or empty a new GUID. InsertSongs and the
    ''' library methods join Songs to ImportSongs on songGUID, so a row without one would match
    ''' nothing. Errors are swallowed, both per row and overall, and pSaveValid is not changed.
    ''' </summary>
    Private Sub CreateImportSongGuids()
        'Ensures that any songs with no song guid - for backwards compatibility, generate a new one and assign to the song record
        Dim sngid As Integer
        Using objSQLConn As New VistaDBConnection(dbConnections.curConString)
            Dim objSQLComm As New VistaDBCommand
            Dim objUpdateCommand As New VistaDBCommand
            objSQLConn.Open()

            objSQLComm.Connection = objSQLConn
            objSQLComm.CommandType = CommandType.Text

            objUpdateCommand.Connection = objSQLConn
            objUpdateCommand.CommandType = CommandType.Text

            ' A second command on the same connection performs the updates while this reader is
            ' still open.
            objSQLComm.CommandText = "Select SongID from ImportSongs where songGUID is null or songGUID = ''"
            Try
                Dim sqlread As VistaDBDataReader = objSQLComm.ExecuteReader
                While sqlread.Read
                    Try
                        sngid = sqlread.GetInt32(0)
                        ' sngid is an Integer read from the row, so it enters the WHERE clause as
                        ' a number. Guid.NewGuid gives each song its own value.
                        objUpdateCommand.CommandText = "Update ImportSongs set songGUID = '" & Guid.NewGuid.ToString & "' where songID = " & sngid
                        objUpdateCommand.ExecuteNonQuery()
                    Catch ex As Exception

                    End Try
                End While
                sqlread.Close()
            Catch ex2 As Exception
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' First import stage: stages Songs.xml into ImportSongs, then fills in missing GUIDs, but only
    ''' when staging succeeded. Which songs are staged is controlled by pboolFilterApplies.
    ''' </summary>
    Public Sub ImportSelSongs(ByVal strfilter As Collection)
        Try
            Call getXMLSongs(strfilter)
            If pSaveValid Then
                Call CreateImportSongGuids()
            End If
        Catch ex As Exception
            pSaveValid = False
            pcurError = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Second import stage. It stages titles and every detail file that exists, then rebuilds
    ''' TopicList and Bibleref on staged songs that lack them. Nothing runs unless pSaveValid is
    ''' already True, so a failed ImportSelSongs blocks this stage. SongTitles.xml is read without
    ''' an existence check, while the other files are optional.
    ''' </summary>
    Public Sub ImportSelDetails(ByVal strfilter As Collection)
        Try
            If pSaveValid Then
                Call getXMLSongTitles(strfilter)
            End If
            If pSaveValid Then
                ' A missing detail file just means that table had no rows for the exported songs,
                ' so it is skipped rather than treated as a failure.
                If My.Computer.FileSystem.FileExists(backupFolder & "\data\SongImages.xml") Then
                    Call getXMLSongImages(strfilter)
                End If
            End If
            If pSaveValid Then
                If My.Computer.FileSystem.FileExists(backupFolder & "\data\SongAuthors.xml") Then
                    Call getXMLSongAuthors(strfilter)
                End If
            End If
            If pSaveValid Then
                If My.Computer.FileSystem.FileExists(backupFolder & "\data\SongTopics.xml") Then
                    Call getXMLSongTopics(strfilter)
                End If
            End If
            If pSaveValid Then
                If My.Computer.FileSystem.FileExists(backupFolder & "\data\chordAnnotations.xml") Then
                    Call getXMLSongAnnots(strfilter)
                End If
            End If
            If pSaveValid Then
                If My.Computer.FileSystem.FileExists(backupFolder & "\data\BibleRefs.xml") Then
                    Call getXMLSongBibleRefs(strfilter)
                End If
            End If
            If pSaveValid Then
                If My.Computer.FileSystem.FileExists(backupFolder & "\data\ChordLines.xml") Then
                    Call getXMLChordLines(strfilter)
                End If
            End If
            If pSaveValid Then
                ' These run after the topic and Bible staging above, because they build their
                ' strings from ImportTopics and ImportBibleLink.
                Call checkTopicString()
                Call checkBibleStr()
            End If

        Catch ex As Exception
            pSaveValid = False
            pcurError = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Reads &lt;backupFolder&gt;\data\Songs.xml and appends its rows to ImportSongs through a
    ''' parameterised InsertCommand. Fill loads the existing staging rows into "NewSongs" as
    ''' Unchanged, the file's rows are merged in, and only rows marked Added are sent to the
    ''' database. The inserted CreateDate is always GETDATE(), not the file's value. A file with
    ''' rows but no data rows sets pSaveValid False without a message.
    ''' </summary>
    Public Sub getXMLSongs(ByVal strfilter As Collection)
        Dim xDataSet As New DataSet
        Try
            For Each dt As DataTable In xDataSet.Tables
                dt.BeginLoadData()
            Next
            Dim xdtSong As New DataTable

            Call createSongCols(xdtSong)

            'get the import data
            xDataSet.ReadXml(backupFolder & "\data\Songs.xml", System.Data.XmlReadMode.InferSchema)

            If xDataSet.Tables.Count = 0 Then
                pSaveValid = False
                pcurError = "No songs can be found in the import folder"
            End If

            xdtSong = xDataSet.Tables(0)

            For Each dt As DataTable In xDataSet.Tables
                dt.EndLoadData()
            Next

            ' No rows means there are no songs to stage; the later stages then stop, because they
            ' test pSaveValid.
            If xdtSong.Rows.Count = 0 Then
                pSaveValid = False
                Exit Sub
            End If

            Using objSQLConn As New VistaDBConnection(dbConnections.curConString)
                Try
                    Dim strQuery As String

                    strQuery = "SELECT * from ImportSongs"

                    Dim destdtAdpt As New VistaDBDataAdapter(strQuery, objSQLConn)
                    ' Fill opens and closes the connection itself. The filled table is named
                    ' "NewSongs" so the merge below can look it up.
                    destdtAdpt.Fill(xDataSet, "NewSongs")

                    'Attempt to insert any records from the imported data that don't already exist in the local database...
                    Dim comm As New VistaDBCommand
                    ' In filtered mode, the SQL checks ImportSongIDs for each row's SongID and
                    ' skips the INSERT when it is absent. ImportSongIDs therefore has to be
                    ' populated before this runs.
                    If pboolFilterApplies = False Then
                        comm = New VistaDBCommand("Insert Into ImportSongs(SongID, Melody, SongKey, Minor, UseImage, SongFile, AudioPath, Notes, FSize, ImgToPage, DefaultTitle, CreateDate, Tempo, Measure, FirstLine, Author, CopyrightInfo, LyricsFile, keyFlat, DefaultDisplay, SongType, CapoKey, DisplayCapo, TopicList, Bibleref, SBSong, MaintDate, SongGUID, publisherID, PMboxID, ChordSheet, LyricsText, CCLINumber, [Language], DisplayHorizontal, ppsBoth, ppsChords, ppsMusic, musicKey) values(@SongID, @Melody, @SongKey, @Minor, @UseImage, @SongFile, @AudioPath, @Notes, @FSize, @ImgToPage, @DefaultTitle, GETDATE(), @Tempo, @Measure, @FirstLine, @Author, @CopyrightInfo, @LyricsFile, @keyFlat, @DefaultDisplay, @SongType, @CapoKey, @DisplayCapo, @TopicList, @Bibleref, @SBSong, @MaintDate, @SongGUID, @publisherID, @PMboxID, @ChordSheet, @LyricsText, @CCLINumber, @Language, @DisplayHorizontal, @ppsBoth, @ppsChords, @ppsMusic, @musicKey)", objSQLConn)
                    Else
                        comm = New VistaDBCommand("IF EXISTS(Select songid from ImportSongIDs where songid = @SongID) Insert Into ImportSongs(SongID, Melody, SongKey, Minor, UseImage, SongFile, AudioPath, Notes, FSize, ImgToPage, DefaultTitle, CreateDate, Tempo, Measure, FirstLine, Author, CopyrightInfo, LyricsFile, keyFlat, DefaultDisplay, SongType, CapoKey, DisplayCapo, TopicList, Bibleref, SBSong, MaintDate, SongGUID, publisherID, PMboxID, ChordSheet, LyricsText, CCLINumber, [Language], DisplayHorizontal, ppsBoth, ppsChords, ppsMusic, musicKey) values(@SongID, @Melody, @SongKey, @Minor, @UseImage, @SongFile, @AudioPath, @Notes, @FSize, @ImgToPage, @DefaultTitle, GETDATE(), @Tempo, @Measure, @FirstLine, @Author, @CopyrightInfo, @LyricsFile, @keyFlat, @DefaultDisplay, @SongType, @CapoKey, @DisplayCapo, @TopicList, @Bibleref, @SBSong, @MaintDate, @SongGUID, @publisherID, @PMboxID, @ChordSheet, @LyricsText, @CCLINumber, @Language, @DisplayHorizontal, @ppsBoth, @ppsChords, @ppsMusic, @musicKey)", objSQLConn)
                    End If

                    With comm
                        ' Each parameter is bound to a column of the merged table by its
                        ' source-column name, and the adapter copies that column of every Added
                        ' row into the parameter before each INSERT.
                        .Parameters.Add("@SongID", VistaDBType.Int, 4, "SongID")
                        .Parameters.Add("@Melody", VistaDBType.Char, 10, "Melody")
                        .Parameters.Add("@SongKey", VistaDBType.NVarChar, 50, "SongKey")
                        .Parameters.Add("@Minor", VistaDBType.Bit, 1, "Minor")
                        .Parameters.Add("@UseImage", VistaDBType.Bit, 1, "UseImage")
                        ' Parameters added without a size are bound through SourceColumn on the
                        ' following line instead.
                        .Parameters.Add("@SongFile", VistaDBType.NVarChar)
                        .Parameters("@SongFile").SourceColumn = "SongFile"
                        .Parameters.Add("@AudioPath", VistaDBType.NVarChar, 500, "AudioPath")
                        .Parameters.Add("@Notes", VistaDBType.NVarChar, 500, "Notes")
                        .Parameters.Add("@FSize", VistaDBType.Int, 4, "FSize")
                        .Parameters.Add("@ImgToPage", VistaDBType.Int, 4, "ImgToPage")
                        .Parameters.Add("@DefaultTitle", VistaDBType.NVarChar, 50, "DefaultTitle")
                        .Parameters.Add("@Tempo", VistaDBType.Int, 4, "Tempo")
                        .Parameters.Add("@Measure", VistaDBType.Int, 4, "Measure")
                        .Parameters.Add("@FirstLine", VistaDBType.NVarChar, 100, "FirstLine")
                        .Parameters.Add("@Author", VistaDBType.NVarChar, 100, "Author")
                        .Parameters.Add("@CopyrightInfo", VistaDBType.NVarChar, 500, "CopyrightInfo")
                        .Parameters.Add("@LyricsFile", VistaDBType.NVarChar)
                        .Parameters("@LyricsFile").SourceColumn = "LyricsFile"
                        .Parameters.Add("@keyFlat", VistaDBType.Bit, 1, "keyFlat")
                        .Parameters.Add("@DefaultDisplay", VistaDBType.Int, 4, "DefaultDisplay")
                        .Parameters.Add("@SongType", VistaDBType.Int, 4, "SongType")
                        .Parameters.Add("@CapoKey", VistaDBType.NVarChar, 50, "CapoKey")
                        .Parameters.Add("@DisplayCapo", VistaDBType.Bit, 1, "DisplayCapo")
                        .Parameters.Add("@TopicList", VistaDBType.NVarChar, 500, "TopicList")
                        .Parameters.Add("@Bibleref", VistaDBType.NText)
                        .Parameters("@Bibleref").SourceColumn = "Bibleref"
                        .Parameters.Add("@SBSong", VistaDBType.Bit, 1, "SBSong")
                        .Parameters.Add("@MaintDate", VistaDBType.DateTime)
                        .Parameters("@MaintDate").SourceColumn = "MaintDate"
                        .Parameters.Add("@songGUID", VistaDBType.NVarChar, 50, "songGUID")
                        .Parameters.Add("@publisherID", VistaDBType.Int, 4, "publisherID")
                        .Parameters.Add("@PMboxID", VistaDBType.Int, 4, "PMboxID")
                        .Parameters.Add("@ChordSheet", VistaDBType.NText)
                        .Parameters("@ChordSheet").SourceColumn = "ChordSheet"
                        .Parameters.Add("@LyricsText", VistaDBType.NText)
                        .Parameters("@LyricsText").SourceColumn = "LyricsText"
                        .Parameters.Add("@CCLINumber", VistaDBType.NVarChar, 20, "CCLINumber")
                        .Parameters.Add("@Language", VistaDBType.Int, 4, "Language")
                        .Parameters.Add("@DisplayHorizontal", VistaDBType.Bit, 1, "DisplayHorizontal")
                        .Parameters.Add("@ppsBoth", VistaDBType.SmallInt, 2, "ppsBoth")
                        .Parameters.Add("@ppsChords", VistaDBType.SmallInt, 2, "ppsChords")
                        .Parameters.Add("@ppsMusic", VistaDBType.SmallInt, 2, "ppsMusic")
                        .Parameters.Add("@musicKey", VistaDBType.NVarChar, 10, "musicKey")
                    End With


                    ' Only InsertCommand is set, so only Added rows can be written by this
                    ' adapter.
                    destdtAdpt.InsertCommand = comm
                    Dim dt As New DataTable
                    Dim MergeTable As DataTable = xDataSet.Tables("NewSongs")
                    ' preserveChanges True with MissingSchemaAction.Ignore adds the file's rows to
                    ' the staging copy and drops any file column that ImportSongs lacks.
                    MergeTable.Merge(xdtSong, True, MissingSchemaAction.Ignore)
                    ' GetChanges returns Nothing when no row is Added, which is why Update is
                    ' guarded. Update then runs InsertCommand once for each Added row.
                    Dim dtchanges As DataTable = MergeTable.GetChanges(DataRowState.Added)
                    Dim i As Int32
                    If Not dtchanges Is Nothing Then
                        destdtAdpt.Update(dtchanges)
                        ' AcceptChanges only marks the in-memory rows as saved. pSaveValid is set
                        ' True only when there was something to insert.
                        xDataSet.AcceptChanges()
                        pSaveValid = True
                    End If

                Catch ex As Exception
                    pSaveValid = False
                    pcurError = ex.Message
                End Try
                objSQLConn.Close()
            End Using
        Catch ex As Exception
            pSaveValid = False
            pcurError = ex.Message
        End Try

    End Sub
    ''' <summary>
    ''' Stages SongImages.xml into ImportSongImages, using the same Fill, Merge and
    ''' insert-Added-rows pattern as getXMLSongs. A file with no tables or no rows counts as
    ''' success. When pboolFilterApplies is True, each INSERT is skipped unless its SongID is listed
    ''' in ImportSongIDs.
    ''' </summary>
    Private Sub getXMLSongImages(ByVal strFilter As Collection)
        Dim xDataSet As New DataSet
        Try
            For Each dt As DataTable In xDataSet.Tables
                dt.BeginLoadData()
            Next
            Dim xdtSong As New DataTable
            Dim xcolSongID As New DataColumn("SongID", GetType(Integer))
            xdtSong.Columns.Add(xcolSongID)
            Dim xcolImgPath As New DataColumn("ImgPath", GetType(String))
            xdtSong.Columns.Add(xcolImgPath)
            Dim xcolPosn As New DataColumn("Posn", GetType(Integer))
            xdtSong.Columns.Add(xcolPosn)
            Dim xcolAnnot As New DataColumn("imgAnnotation", GetType(String))
            xdtSong.Columns.Add(xcolAnnot)
            Dim xcolJumpMark As New DataColumn("JumpMark", GetType(String))
            xdtSong.Columns.Add(xcolJumpMark)
            Dim xcolJumpMarkType As New DataColumn("jumpMarkType", GetType(Int32))
            xdtSong.Columns.Add(xcolJumpMarkType)
            Dim xcolmusicKey As New DataColumn("musicKey", GetType(String))
            xdtSong.Columns.Add(xcolmusicKey)

            'get the import data
            xDataSet.ReadXml(backupFolder & "\data\SongImages.xml", System.Data.XmlReadMode.InferSchema)

            If xDataSet.Tables.Count = 0 Then
                pSaveValid = True
                Exit Sub
            End If

            xdtSong = xDataSet.Tables(0)

            For Each dt As DataTable In xDataSet.Tables
                dt.EndLoadData()
            Next

            If xdtSong.Rows.Count = 0 Then
                pSaveValid = True
                Exit Sub
            End If

            Using objSQLConn As New VistaDBConnection(dbConnections.curConString)
                Try
                    Dim strQuery As String

                    strQuery = "SELECT * from ImportSongImages"

                    Dim destdtAdpt As New VistaDBDataAdapter(strQuery, objSQLConn)
                    destdtAdpt.Fill(xDataSet, "NewSongImages")

                    'Attempt to insert any records from the imported data that don't already exist in the local database...

                    Dim comm As New VistaDBCommand
                    ' The two command texts differ only by the IF EXISTS wrapper, and the
                    ' parameters below serve both.
                    If pboolFilterApplies Then
                        comm = New VistaDBCommand("IF EXISTS(Select songid from ImportSongIDs where songid = @SongID) Insert Into ImportSongImages(SongID, ImgPath, Posn, imgAnnotation, JumpMark, JumpMarkType, musicKey) values(@SongID, @ImgPath, @Posn, @imgAnnotation, @JumpMark, @JumpMarkType, @musicKey)", objSQLConn)
                    Else
                        comm = New VistaDBCommand("Insert Into ImportSongImages(SongID, ImgPath, Posn, imgAnnotation, JumpMark, JumpMarkType, musicKey) values(@SongID, @ImgPath, @Posn, @imgAnnotation, @JumpMark, @JumpMarkType, @musicKey)", objSQLConn)

                    End If
                    With comm
                        .Parameters.Add("@SongID", VistaDBType.Int, 4, "SongID")
                        .Parameters.Add("@ImgPath", VistaDBType.NVarChar, 100, "ImgPath")
                        .Parameters.Add("@Posn", VistaDBType.Int, 4, "Posn")
                        .Parameters.Add("@ImgAnnotation", VistaDBType.NVarChar, 100, "ImgAnnotation")
                        .Parameters.Add("@JumpMark", VistaDBType.NVarChar)
                        .Parameters("@JumpMark").SourceColumn = "JumpMark"
                        .Parameters.Add("@JumpMarkType", VistaDBType.Int)
                        .Parameters("@JumpMarkType").SourceColumn = "JumpMarkType"
                        .Parameters.Add("@musicKey", VistaDBType.NVarChar)
                        .Parameters("@musicKey").SourceColumn = "musicKey"

                    End With

                    destdtAdpt.InsertCommand = comm

                    Dim dt As New DataTable
                    Dim Mergetable As DataTable = xDataSet.Tables("NewSongImages")
                    Mergetable.Merge(xdtSong, True, MissingSchemaAction.Ignore)
                    Dim dtchanges As DataTable = Mergetable.GetChanges(DataRowState.Added)
                    Dim i As Int32
                    If Not dtchanges Is Nothing Then
                        destdtAdpt.Update(dtchanges)
                        xDataSet.AcceptChanges()
                        pSaveValid = True
                    End If
                Catch ex As Exception
                    pSaveValid = False
                    pcurError = ex.Message
                End Try
                objSQLConn.Close()
            End Using
        Catch ex As Exception
            pSaveValid = False
            pcurError = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Stages SongTitles.xml into ImportSongTitles. Unlike the optional detail files, an empty file
    ''' is an error here, with a message in pcurError. Titles are required because InsertSongs fails
    ''' when it copies no title rows.
    ''' </summary>
    Private Sub getXMLSongTitles(ByVal strfilter As Collection)
        Dim xDataSet As New DataSet
        Try
            For Each dt As DataTable In xDataSet.Tables
                dt.BeginLoadData()
            Next
            Dim xdtSong As New DataTable
            Dim xcolSongID As New DataColumn("SongID", GetType(Integer))
            xdtSong.Columns.Add(xcolSongID)
            Dim xcolTitle As New DataColumn("Title", GetType(String))
            xdtSong.Columns.Add(xcolTitle)

            'get the import data
            xDataSet.ReadXml(backupFolder & "\data\SongTitles.xml", System.Data.XmlReadMode.InferSchema)

            If xDataSet.Tables.Count = 0 Then
                pSaveValid = False
                pcurError = "No titles can be found in the import folder"
            End If

            xdtSong = xDataSet.Tables(0)

            For Each dt As DataTable In xDataSet.Tables
                dt.EndLoadData()
            Next

            If xdtSong.Rows.Count = 0 Then
                pSaveValid = False
                pcurError = "No titles can be found in the import folder"
                Exit Sub
            End If

            Using objSQLConn As New VistaDBConnection(dbConnections.curConString)
                Try
                    Dim strQuery As String

                    strQuery = "SELECT * from ImportSongTitles"

                    Dim destdtAdpt As New VistaDBDataAdapter(strQuery, objSQLConn)
                    destdtAdpt.Fill(xDataSet, "NewSongTitles")

                    'Attempt to insert any records from the imported data that don't already exist in the local database...

                    Dim comm As New VistaDBCommand
                    ' The filtered form skips titles whose SongID is not in ImportSongIDs, which
                    ' keeps titles in step with the songs staged under the same filter.
                    If pboolFilterApplies Then
                        comm = New VistaDBCommand("IF EXISTS(Select songid from ImportSongIDs where songid = @SongID) Insert Into ImportSongTitles(SongID, Title) values(@SongID, @Title)", objSQLConn)
                    Else
                        comm = New VistaDBCommand("Insert Into ImportSongTitles(SongID, Title) values(@SongID, @Title)", objSQLConn)
                    End If
                    With comm
                        .Parameters.Add("@SongID", VistaDBType.Int, 4, "SongID")
                        .Parameters.Add("@Title", VistaDBType.NVarChar, 50, "Title")
                    End With

                    destdtAdpt.InsertCommand = comm

                    Dim dt As New DataTable
                    Dim MergeTable As DataTable = xDataSet.Tables("NewSongTitles")
                    MergeTable.Merge(xdtSong, True, MissingSchemaAction.Ignore)
                    Dim dtchanges As DataTable = MergeTable.GetChanges(DataRowState.Added)
                    Dim i As Int32
                    If Not dtchanges Is Nothing Then
                        destdtAdpt.Update(dtchanges)
                        xDataSet.AcceptChanges()
                        pSaveValid = True
                    End If

                Catch ex As Exception
                    pSaveValid = False
                    pcurError = ex.Message
                End Try
                objSQLConn.Close()
            End Using
        Catch ex As Exception
            pSaveValid = False
            pcurError = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Stages the author names from SongAuthors.xml into ImportAuthors, keyed by the exporting
    ''' database's SongID. Author IDs are assigned later, by InsertSongs through AddAuthor. An empty
    ''' file counts as success.
    ''' </summary>
    Private Sub getXMLSongAuthors(ByVal strFilter As Collection)
        Dim xDataSet As New DataSet
        Try
            For Each dt As DataTable In xDataSet.Tables
                dt.BeginLoadData()
            Next
            Dim xdtSong As New DataTable
            Dim xcolSongID As New DataColumn("SongID", GetType(Integer))
            xdtSong.Columns.Add(xcolSongID)
            Dim xcolSurname As New DataColumn("Surname", GetType(String))
            xdtSong.Columns.Add(xcolSurname)
            Dim xcolForename As New DataColumn("Forename", GetType(String))
            xdtSong.Columns.Add(xcolForename)

            'get the import data
            xDataSet.ReadXml(backupFolder & "\data\SongAuthors.xml", System.Data.XmlReadMode.InferSchema)

            If xDataSet.Tables.Count = 0 Then
                pSaveValid = True
                Exit Sub
            End If

            xdtSong = xDataSet.Tables(0)

            For Each dt As DataTable In xDataSet.Tables
                dt.EndLoadData()
            Next

            If xdtSong.Rows.Count = 0 Then
                pSaveValid = True
                Exit Sub
            End If

            Using objSQLConn As New VistaDBConnection(dbConnections.curConString)
                Try
                    Dim strQuery As String

                    strQuery = "SELECT * from ImportAuthors"

                    Dim destdtAdpt As New VistaDBDataAdapter(strQuery, objSQLConn)
                    destdtAdpt.Fill(xDataSet, "NewSongAuthors")

                    'Attempt to insert any records from the imported data that don't already exist in the local database...

                    Dim comm As New VistaDBCommand
                    If pboolFilterApplies Then
                        comm = New VistaDBCommand("IF EXISTS(Select songid from ImportSongIDs where songid = @SongID) Insert Into ImportAuthors(SongID, Surname, Forename) values(@SongID, @Surname, @Forename)", objSQLConn)
                    Else
                        comm = New VistaDBCommand("Insert Into ImportAuthors(SongID, Surname, Forename) values(@SongID, @Surname, @Forename)", objSQLConn)
                    End If
                    With comm
                        .Parameters.Add("@SongID", VistaDBType.Int, 4, "SongID")
                        .Parameters.Add("@Surname", VistaDBType.NVarChar, 50, "Surname")
                        .Parameters.Add("@Forename", VistaDBType.NVarChar, 50, "Forename")
                    End With

                    destdtAdpt.InsertCommand = comm

                    Dim dt As New DataTable
                    Dim MergeTable As DataTable = xDataSet.Tables("NewSongAuthors")
                    MergeTable.Merge(xdtSong, True, MissingSchemaAction.Ignore)
                    Dim dtchanges As DataTable = MergeTable.GetChanges(DataRowState.Added)
                    Dim i As Int32
                    If Not dtchanges Is Nothing Then
                        destdtAdpt.Update(dtchanges)
                        xDataSet.AcceptChanges()
                        pSaveValid = True
                    End If

                Catch ex As Exception
                    pSaveValid = False
                    pcurError = ex.Message
                End Try
                objSQLConn.Close()
            End Using
        Catch ex As Exception
            pSaveValid = False
            pcurError = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Stages the topic names from SongTopics.xml into ImportTopics. Topic IDs are resolved later
    ''' by InsertSongs through AddTopic, and checkTopicString reads these rows to rebuild TopicList.
    ''' </summary>
    Private Sub getXMLSongTopics(ByVal strfilter As Collection)
        Dim xDataSet As New DataSet
        Try
            For Each dt As DataTable In xDataSet.Tables
                dt.BeginLoadData()
            Next
            Dim xdtSong As New DataTable
            Dim xcolSongID As New DataColumn("SongID", GetType(Integer))
            xdtSong.Columns.Add(xcolSongID)
            Dim xcolSurname As New DataColumn("Topic", GetType(String))
            xdtSong.Columns.Add(xcolSurname)

            'get the import data
            xDataSet.ReadXml(backupFolder & "\data\SongTopics.xml", System.Data.XmlReadMode.InferSchema)

            If xDataSet.Tables.Count = 0 Then
                pSaveValid = True
                Exit Sub
            End If

            xdtSong = xDataSet.Tables(0)

            For Each dt As DataTable In xDataSet.Tables
                dt.EndLoadData()
            Next

            If xdtSong.Rows.Count = 0 Then
                pSaveValid = True
                Exit Sub
            End If

            Using objSQLConn As New VistaDBConnection(dbConnections.curConString)
                Try
                    Dim strQuery As String

                    strQuery = "SELECT * from ImportTopics"

                    Dim destdtAdpt As New VistaDBDataAdapter(strQuery, objSQLConn)
                    destdtAdpt.Fill(xDataSet, "NewSongTopics")

                    'Attempt to insert any records from the imported data that don't already exist in the local database...

                    Dim comm As New VistaDBCommand
                    If pboolFilterApplies Then
                        comm = New VistaDBCommand("IF EXISTS(Select songid from ImportSongIDs where songid = @SongID) Insert Into ImportTopics(SongID, Topic) values(@SongID, @Topic)", objSQLConn)
                    Else
                        comm = New VistaDBCommand("Insert Into ImportTopics(SongID, Topic) values(@SongID, @Topic)", objSQLConn)
                    End If
                    With comm
                        .Parameters.Add("@SongID", VistaDBType.Int, 4, "SongID")
                        .Parameters.Add("@Topic", VistaDBType.NVarChar, 50, "Topic")
                    End With

                    destdtAdpt.InsertCommand = comm

                    Dim dt As New DataTable
                    Dim MergeTable As DataTable = xDataSet.Tables("NewSongTopics")
                    MergeTable.Merge(xdtSong, True, MissingSchemaAction.Ignore)
                    Dim dtchanges As DataTable = MergeTable.GetChanges(DataRowState.Added)
                    Dim i As Int32
                    If Not dtchanges Is Nothing Then
                        destdtAdpt.Update(dtchanges)
                        xDataSet.AcceptChanges()
                        pSaveValid = True
                    End If

                Catch ex As Exception
                    pSaveValid = False
                    pcurError = ex.Message
                End Try
                objSQLConn.Close()
            End Using
        Catch ex As Exception
            pSaveValid = False
            pcurError = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Stages SongLinks.xml into ImportSongLinks, keeping LinkID from the file. When a Collection
    ''' is passed, rows whose SongID matches no Song in it are removed before the merge; Nothing
    ''' keeps all rows. pboolFilterApplies is not consulted here.
    ''' </summary>
    Private Sub getXMLSongLinks(ByVal strfilter As Collection)
        Dim xDataSet As New DataSet
        Try
            For Each dt As DataTable In xDataSet.Tables
                dt.BeginLoadData()
            Next
            Dim xdtSong As New DataTable
            'Link ID, Song ID, Link ImgIcon, Link Text
            Dim xcolLinkID As New DataColumn("LinkID", GetType(Integer))
            xdtSong.Columns.Add(xcolLinkID)
            Dim xcolSongID As New DataColumn("SongID", GetType(Integer))
            xdtSong.Columns.Add(xcolSongID)
            Dim xcolIconID As New DataColumn("IconID", GetType(Integer))
            xdtSong.Columns.Add(xcolIconID)
            Dim xcolLinkName As New DataColumn("LinkName", GetType(String))
            xdtSong.Columns.Add(xcolLinkName)
            Dim xcolLinkURL As New DataColumn("LinkURL", GetType(String))
            xdtSong.Columns.Add(xcolLinkURL)
            Dim xcolCanEdit As New DataColumn("CanEdit", GetType(Boolean))
            xdtSong.Columns.Add(xcolCanEdit)

            'get the import data
            xDataSet.ReadXml(backupFolder & "\data\SongLinks.xml", System.Data.XmlReadMode.InferSchema)

            If xDataSet.Tables.Count = 0 Then
                pSaveValid = True
                Exit Sub
            End If

            xdtSong = xDataSet.Tables(0)

            For Each dt As DataTable In xDataSet.Tables
                dt.EndLoadData()
            Next

            If xdtSong.Rows.Count = 0 Then
                pSaveValid = True
                Exit Sub
            End If

            If Not strfilter Is Nothing Then
                Dim rowSource As DataRow
                Dim intID As Integer
                Dim blnAdd As Boolean
                Dim j As Integer
                ' The loop runs backwards, so removing row i does not shift rows not yet visited.
                ' Collection indexes start at 1, and each row is compared with every Song, so the
                ' cost is rows times songs.
                For i As Integer = xdtSong.Rows.Count - 1 To 0 Step -1
                    rowSource = xdtSong.Rows(i)
                    blnAdd = False
                    ' CInt throws on a DBNull SongID, and the outer Try turns that into pSaveValid
                    ' False.
                    intID = CInt(rowSource("SongID"))
                    For j = 1 To strfilter.Count
                        ' Every item must be a Song, because any other type makes DirectCast
                        ' throw.
                        If intID = DirectCast(strfilter.Item(j), Song).SongID Then
                            blnAdd = True
                            Exit For
                        End If
                    Next
                    If blnAdd = False Then
                        ' Deleting an Added row removes it, and deleting an Unchanged row marks it
                        ' Deleted. Either way, the row is not returned by GetChanges(Added) below.
                        rowSource.Delete()
                    End If
                Next
            End If


            Using objSQLConn As New VistaDBConnection(dbConnections.curConString)
                Try
                    Dim strQuery As String

                    strQuery = "SELECT * from ImportSongLinks"

                    Dim destdtAdpt As New VistaDBDataAdapter(strQuery, objSQLConn)
                    destdtAdpt.Fill(xDataSet, "NewSongLinks")

                    Dim comm As New VistaDBCommand("Insert Into ImportSongLinks(LinkID, SongID, IconID, LinkName, LinkURL, CanEdit) values(@LinkID, @SongID, @IconID, @LinkName, @LinkURL, @CanEdit)", objSQLConn)
                    With comm
                        .Parameters.Add("@LinkID", VistaDBType.Int, 4, "LinkID")
                        .Parameters.Add("@SongID", VistaDBType.Int, 4, "SongID")
                        .Parameters.Add("@IconID", VistaDBType.Int, 4, "IconID")
                        .Parameters.Add("@LinkName", VistaDBType.NVarChar, 500, "LinkName")
                        .Parameters.Add("@LinkURL", VistaDBType.NVarChar, 20, "LinkURL")
                        .Parameters.Add("@CanEdit", VistaDBType.Bit, 1, "CanEdit")
                    End With

                    destdtAdpt.InsertCommand = comm

                    Dim dt As New DataTable
                    Dim MergeTable As DataTable = xDataSet.Tables("NewSongLinks")
                    MergeTable.Merge(xdtSong, True, MissingSchemaAction.Ignore)
                    Dim dtchanges As DataTable = MergeTable.GetChanges(DataRowState.Added)
                    Dim i As Int32
                    If Not dtchanges Is Nothing Then
                        destdtAdpt.Update(dtchanges)
                        xDataSet.AcceptChanges()
                        pSaveValid = True
                    End If

                Catch ex As Exception
                    pSaveValid = False
                    pcurError = ex.Message
                End Try
                objSQLConn.Close()
            End Using
        Catch ex As Exception
            pSaveValid = False
            pcurError = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Stages LinkIcons.xml into ImportLinkIcons, including the icon image bytes, using the same
    ''' merge and insert pattern. No song filter applies, because these rows are icons rather than
    ''' song details.
    ''' </summary>
    Private Sub getXMLLinkIcons(ByVal strfilter As Collection)
        Dim xDataSet As New DataSet
        Try
            For Each dt As DataTable In xDataSet.Tables
                dt.BeginLoadData()
            Next
            Dim xdtSong As New DataTable
            Dim xcoliconID As New DataColumn("iconID", GetType(Integer))
            xdtSong.Columns.Add(xcoliconID)
            Dim xcolLinkIcon As New DataColumn("LinkIcon", GetType(Byte()))
            xdtSong.Columns.Add(xcolLinkIcon)
            Dim xcoliconGUID As New DataColumn("IconGUID", GetType(String))
            xdtSong.Columns.Add(xcoliconGUID)
            Dim xcoldefaultName As New DataColumn("defaultName", GetType(String))
            xdtSong.Columns.Add(xcoldefaultName)
            Dim xcoldefaultURL As New DataColumn("defaultURL", GetType(String))
            xdtSong.Columns.Add(xcoldefaultURL)
            Dim xcolCanAssign As New DataColumn("CanAssign", GetType(Boolean))
            xdtSong.Columns.Add(xcolCanAssign)

            'get the import data
            xDataSet.ReadXml(backupFolder & "\data\LinkIcons.xml", System.Data.XmlReadMode.InferSchema)

            If xDataSet.Tables.Count = 0 Then
                pSaveValid = True
                Exit Sub
            End If

            xdtSong = xDataSet.Tables(0)

            For Each dt As DataTable In xDataSet.Tables
                dt.EndLoadData()
            Next

            If xdtSong.Rows.Count = 0 Then
                pSaveValid = True
                Exit Sub
            End If

            Using objSQLConn As New VistaDBConnection(dbConnections.curConString)
                Try
                    Dim strQuery As String

                    strQuery = "SELECT * from ImportLinkIcons"

                    Dim destdtAdpt As New VistaDBDataAdapter(strQuery, objSQLConn)
                    destdtAdpt.Fill(xDataSet, "NewLinkIcons")

                    Dim comm As New VistaDBCommand("Insert Into ImportLinkIcons(iconID, LinkIcon, iconGUID, defaultName, defaultURL, CanAssign) values(@iconID, @LinkIcon, @iconGUID, @defaultName, @defaultURL, @CanAssign)", objSQLConn)
                    With comm
                        .Parameters.Add("@iconID", VistaDBType.Int, 4, "LinkID")
                        ' The image parameter is added without a size and bound through
                        ' SourceColumn, so the whole byte array from the row is sent.
                        .Parameters.Add("@LinkIcon", VistaDBType.Image)
                        .Parameters("@LinkIcon").SourceColumn = "LinkIcon"
                        .Parameters.Add("@iconGUID", VistaDBType.NVarChar, 50, "iconGUID")
                        .Parameters.Add("@defaultName", VistaDBType.NVarChar, 50, "defaultName")
                        .Parameters.Add("@defaultURL", VistaDBType.NVarChar, 500, "defaultURL")
                        .Parameters.Add("@CanAssign", VistaDBType.Bit, 1, "CanAssign")

                    End With

                    destdtAdpt.InsertCommand = comm

                    Dim dt As New DataTable
                    Dim MergeTable As DataTable = xDataSet.Tables("NewLinkIcons")
                    MergeTable.Merge(xdtSong, True, MissingSchemaAction.Ignore)
                    Dim dtchanges As DataTable = MergeTable.GetChanges(DataRowState.Added)
                    Dim i As Int32
                    If Not dtchanges Is Nothing Then
                        destdtAdpt.Update(dtchanges)
                        xDataSet.AcceptChanges()
                        pSaveValid = True
                    End If

                Catch ex As Exception
                    pSaveValid = False
                    pcurError = ex.Message
                End Try
                objSQLConn.Close()
            End Using
        Catch ex As Exception
            pSaveValid = False
            pcurError = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Stages ChordLines.xml into ImportChordLines. When a Collection is given, rows for songs not
    ''' in it are dropped first, the same way getXMLSongLinks does.
    ''' </summary>
    Private Sub getXMLChordLines(ByVal strfilter As Collection)
        Dim xDataSet As New DataSet
        Try
            For Each dt As DataTable In xDataSet.Tables
                dt.BeginLoadData()
            Next
            Dim xdtSong As New DataTable
            Dim xcolSongID As New DataColumn("SongID", GetType(Integer))
            xdtSong.Columns.Add(xcolSongID)
            Dim xcolLineNum As New DataColumn("LineNum", GetType(Integer))
            xdtSong.Columns.Add(xcolLineNum)
            Dim xcolChordLine As New DataColumn("ChordLine", GetType(Boolean))
            xdtSong.Columns.Add(xcolChordLine)
            Dim xcolLineText As New DataColumn("LineText", GetType(String))
            xdtSong.Columns.Add(xcolLineText)

            'get the import data
            xDataSet.ReadXml(backupFolder & "\data\ChordLines.xml", System.Data.XmlReadMode.InferSchema)

            If xDataSet.Tables.Count = 0 Then
                pSaveValid = True
                Exit Sub
            End If

            xdtSong = xDataSet.Tables(0)

            For Each dt As DataTable In xDataSet.Tables
                dt.EndLoadData()
            Next

            If xdtSong.Rows.Count = 0 Then
                pSaveValid = True
                Exit Sub
            End If

            ' The filter is the in-memory Collection of Song objects, not ImportSongIDs; only
            ' songs listed there keep their chord lines.
            If Not strfilter Is Nothing Then
                Dim rowSource As DataRow
                Dim intID As Integer
                Dim blnAdd As Boolean
                Dim j As Integer
                For i As Integer = xdtSong.Rows.Count - 1 To 0 Step -1
                    rowSource = xdtSong.Rows(i)
                    blnAdd = False
                    intID = CInt(rowSource("SongID"))
                    For j = 1 To strfilter.Count
                        If intID = DirectCast(strfilter.Item(j), Song).SongID Then
                            blnAdd = True
                            Exit For
                        End If
                    Next
                    If blnAdd = False Then
                        rowSource.Delete()
                    End If
                Next
            End If


            Using objSQLConn As New VistaDBConnection(dbConnections.curConString)
                Try
                    Dim strQuery As String

                    strQuery = "SELECT * from ImportChordLines"

                    Dim destdtAdpt As New VistaDBDataAdapter(strQuery, objSQLConn)
                    destdtAdpt.Fill(xDataSet, "NewChordLines")

                    Dim comm As New VistaDBCommand("Insert Into ImportChordLines(SongID, LineNum, ChordLine, LineText) values(@SongID, @LineNum, @ChordLine, @LineText)", objSQLConn)
                    With comm
                        .Parameters.Add("@SongID", VistaDBType.Int, 4, "SongID")
                        .Parameters.Add("@LineNum", VistaDBType.Int, 4, "LineNum")
                        .Parameters.Add("@ChordLine", VistaDBType.Bit, 1, "ChordLine")
                        ' LineText is sized 5000, the largest text parameter in this class.
                        .Parameters.Add("@LineText", VistaDBType.NVarChar, 5000, "LineText")
                    End With

                    destdtAdpt.InsertCommand = comm

                    Dim dt As New DataTable
                    Dim MergeTable As DataTable = xDataSet.Tables("NewChordLines")
                    MergeTable.Merge(xdtSong, True, MissingSchemaAction.Ignore)
                    Dim dtchanges As DataTable = MergeTable.GetChanges(DataRowState.Added)
                    Dim i As Int32
                    If Not dtchanges Is Nothing Then
                        destdtAdpt.Update(dtchanges)
                        xDataSet.AcceptChanges()
                        pSaveValid = True
                    End If

                Catch ex As Exception
                    pSaveValid = False
                    pcurError = ex.Message
                End Try
                objSQLConn.Close()
            End Using
        Catch ex As Exception
            pSaveValid = False
            pcurError = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Writes the SongLibs.xml rows straight into the live SongBook table, not a staging table.
    ''' Each row's import SongID is translated into the new local SongID by joining Songs to
    ''' ImportSongs on songGUID, so matches exist only after InsertSongs has copied the songs. A row
    ''' whose song is not matched inserts nothing, and on success VistaDBConn.setLibraries is
    ''' called.
    ''' </summary>
    Private Sub getXMLSongLibraries(ByVal strFilter As Collection, ByVal strdelIDs As String)
        Dim xDataSet As New DataSet
        Try
            For Each dt As DataTable In xDataSet.Tables
                dt.BeginLoadData()
            Next
            Dim xdtSong As New DataTable
            Dim xcolSongID As New DataColumn("SongID", GetType(Integer))
            xdtSong.Columns.Add(xcolSongID)
            Dim xcolSongNo As New DataColumn("SongNo", GetType(String))
            xdtSong.Columns.Add(xcolSongNo)
            Dim xcolBookName As New DataColumn("BookName", GetType(String))
            xdtSong.Columns.Add(xcolBookName)

            'get the import data
            xDataSet.ReadXml(backupFolder & "\data\SongLibs.xml", System.Data.XmlReadMode.InferSchema)

            If xDataSet.Tables.Count = 0 Then
                pSaveValid = True
                Exit Sub
            End If

            xdtSong = xDataSet.Tables(0)

            For Each dt As DataTable In xDataSet.Tables
                dt.EndLoadData()
            Next

            If xdtSong.Rows.Count = 0 Then
                pSaveValid = True
                Exit Sub
            End If

            Using objSQLConn As New VistaDBConnection(dbConnections.curConString)
                Try
                    ' The connection is opened explicitly here, so Fill and Update reuse it rather
                    ' than opening their own.
                    objSQLConn.Open()
                    Dim strQuery As String

                    strQuery = "SELECT * from SongBook"

                    Dim destdtAdpt As New VistaDBDataAdapter(strQuery, objSQLConn)
                    destdtAdpt.Fill(xDataSet, "NewSongLibraries")

                    'Attempt to insert any records from the imported data that don't already exist in the local database...

                    Dim comm As New VistaDBCommand
                    ' An INSERT built from a SELECT. For import SongID 12, whose GUID now belongs
                    ' to local song 340, the row goes in as (340, SongNo, BookName). If no local
                    ' song carries that GUID, the SELECT is empty and nothing is inserted.
                    comm = New VistaDBCommand("Insert Into SongBook(SongID, SongNo, BookName)  select songs.songID, @SongNo, @BookName from songs inner join ImportSongs on Songs.SongGUID = ImportSongs.SongGUID and ImportSongs.SongID = @SongID", objSQLConn)

                    With comm
                        .Parameters.Add("@SongID", VistaDBType.Int, 4, "SongID")
                        .Parameters.Add("@SongNo", VistaDBType.NVarChar, 50, "SongNo")
                        .Parameters.Add("@BookName", VistaDBType.NVarChar, 50, "BookName")
                    End With

                    destdtAdpt.InsertCommand = comm

                    Dim dt As New DataTable
                    Dim MergeTable As DataTable = xDataSet.Tables("NewSongLibraries")
                    MergeTable.Merge(xdtSong, True, MissingSchemaAction.Ignore)
                    Dim dtchanges As DataTable = MergeTable.GetChanges(DataRowState.Added)
                    Dim i As Int32
                    If Not dtchanges Is Nothing Then
                        destdtAdpt.Update(dtchanges)
                        xDataSet.AcceptChanges()
                        pSaveValid = True
                    End If

                Catch ex As Exception
                    pSaveValid = False
                    pcurError = ex.Message
                End Try
                objSQLConn.Close()
            End Using
            ' setLibraries runs only when the insert did not fail.
            If pSaveValid = True Then
                Call VistaDBConn.setLibraries()
            End If
        Catch ex As Exception
            pSaveValid = False
            pcurError = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Adds every song matched to ImportSongs by songGUID to the library named strlib, with an
    ''' empty SongNo, skipping songs already in that library. strfilter is only tested for being
    ''' non-empty. All errors are swallowed, and pSaveValid is not changed.
    ''' </summary>
    Public Sub ImportToLibrary(ByVal strfilter As String, strlib As String)
        Try
            If strfilter <> "" And strlib <> "" Then
                Dim objSQLComm As New VistaDBCommand
                Using objSQLConn As New VistaDBConnection(dbConnections.curConString)
                    objSQLConn.Open()
                    Try
                        objSQLComm.Connection = objSQLConn
                        objSQLComm.CommandType = CommandType.Text

                        ' Single quotes in strlib are doubled, so "Kids' Songs" is stored as
                        ' written. The NOT IN clause excludes songs already listed under that
                        ' BookName, so running this twice for "Hymns" adds nothing the second
                        ' time.
                        objSQLComm.CommandText = "Insert into Songbook select distinct songs.songID, '', '" & Replace(strlib, "'", "''") & "' from songs inner join ImportSongs on Songs.SongGUID = ImportSongs.SongGUID Where songs.songid not in(select distinct songbook.songid from songbook where bookname = '" & Replace(strlib, "'", "''") & "')"

                        objSQLComm.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                    objSQLConn.Close()
                End Using
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' For staged songs with an empty or NULL TopicList, joins their ImportTopics rows into a
    ''' comma-separated list and writes it back. It reads the rows in one pass and writes a song's
    ''' list when the SongID changes. Example: rows (5,"Praise"), (5,"Joy"), (7,"Hope") write
    ''' "Praise, Joy" to song 5 when 7 appears, then "Hope" to song 7 after the loop.
    ''' </summary>
    Private Sub checkTopicString()
        'check all imported songs exist on generated topic string in Import Songs table.  If not, update
        Dim sqlstr As String = ""
        Dim intSongID As Integer
        Dim intCurSongID As Integer

        Using objSQLConn As New VistaDBConnection(dbConnections.curConString)
            Dim objSQLComm As New VistaDBCommand
            Dim objSQLUpdate As New VistaDBCommand
            objSQLConn.Open()
            objSQLComm.Connection = objSQLConn
            objSQLComm.CommandType = CommandType.Text
            objSQLUpdate.CommandType = CommandType.Text
            objSQLUpdate.Connection = objSQLConn

            ' Only songs whose TopicList arrived empty are rebuilt; a TopicList supplied by the
            ' file is kept as it is.
            objSQLComm.CommandText = "select ImportSongs.SongID, ImportTopics.Topic from ImportSongs inner join importTopics on ImportSongs.SongID = ImportTopics.SongID where (TopicList is null or TopicList = '')"
            sqlstr = ""
            intSongID = 0
            intCurSongID = 0
            Try

                Dim sqlread As VistaDBDataReader = objSQLComm.ExecuteReader
                While sqlread.Read
                    Try
                        intSongID = sqlread.GetInt32(0)
                        ' Same SongID as the previous row, so the topic is appended after a comma.
                        If intSongID = intCurSongID Then
                            sqlstr += ", " & sqlread(1).ToString
                        Else
                            'update record for curid
                            If sqlstr <> "" Then
                                Try
                                    ' Quotes are doubled before the list goes into the UPDATE, so
                                    ' a topic such as "God's Love" is stored as written.
                                    ' intCurSongID is an Integer read from the row.
                                    objSQLUpdate.CommandText = "Update ImportSongs set TopicList = '" & Replace(sqlstr, "'", "''") & "' where SongID = " & intCurSongID
                                    objSQLUpdate.ExecuteNonQuery()
                                Catch ex As Exception
                                End Try            'reset sqlstr
                                sqlstr = ""
                            End If
                            ' Starts the list for the new song, once the previous song's list has
                            ' been written.
                            sqlstr = sqlread(1).ToString
                            intCurSongID = intSongID
                        End If
                    Catch ex As Exception

                    End Try

                End While
                sqlread.Close()
                ' The last song is written here, because no later change of SongID triggers its
                ' update inside the loop.
                If sqlstr <> "" Then
                    objSQLUpdate.CommandText = "Update ImportSongs set TopicList = '" & Replace(sqlstr, "'", "''") & "' where SongID = " & intCurSongID
                    objSQLUpdate.ExecuteNonQuery()
                End If
            Catch ex As Exception

            End Try
            objSQLConn.Close()
        End Using
        ' Always True, whether or not any update failed, since all errors above are swallowed.
        pSaveValid = True
    End Sub
    ''' <summary>
    ''' Uses the same one-pass grouping as checkTopicString, but builds Bibleref from
    ''' ImportBibleLink joined to Bible, for staged songs whose Bibleref is empty. It always ends
    ''' with pSaveValid True.
    ''' </summary>
    Private Sub checkBibleStr()
        'check all imported songs exist on generated Bible Ref string in Import Songs table.  If not, update
        Dim sqlstr As String = ""
        Dim intSongID As Integer
        Dim intCurSongID As Integer

        Using objSQLConn As New VistaDBConnection(dbConnections.curConString)
            Dim objSQLComm As New VistaDBCommand
            Dim objSQLUpdate As New VistaDBCommand
            objSQLConn.Open()
            objSQLComm.Connection = objSQLConn
            objSQLComm.CommandType = CommandType.Text
            objSQLUpdate.CommandType = CommandType.Text
            objSQLUpdate.Connection = objSQLConn

            ' Book names come from the Bible column chosen by ImportSongs.[Language], the song's
            ' notation: 0 (English) uses BookDesc, 1 (German) BookDescGer and 2 (French)
            ' BookDescFr. Each reference reads "book chapter", plus ":verses" when Verses is not
            ' empty, giving e.g. "John 3:16, Psalm 23". Only songs with an empty Bibleref are
            ' rebuilt, and rows of one song must come back together.
            objSQLComm.CommandText = "Select ImportSongs.SongID, CASE WHEN ImportSongs.[Language] = 0 THEN Bible.BookDesc WHEN ImportSongs.[Language] = 1 THEN Bible.BookDescGer WHEN ImportSongs.[Language] = 2 THEN Bible.BookDescFr END, ImportBibleLink.Chapter, ImportBibleLink.Verses from ImportSongs inner join ImportBibleLink on ImportSongs.SongID = ImportBibleLink.SongID inner join Bible on ImportBibleLink.BookID = Bible.BookID where (ImportSongs.Bibleref is null or ImportSongs.Bibleref = '')"
            sqlstr = ""
            intSongID = 0
            intCurSongID = 0
            Try
                Dim bibleStr As String
                Dim sqlread As VistaDBDataReader = objSQLComm.ExecuteReader
                Dim strversetext As String = ""
                While sqlread.Read
                    Try
                        intSongID = sqlread.GetInt32(0)
                        strversetext = sqlread(3).ToString
                        ' The colon is added only when verse text exists, e.g. chapter 3 with
                        ' Verses "16-18" gives "3:16-18", and chapter 23 with no verses stays
                        ' "23".
                        If strversetext <> "" Then
                            strversetext = ":" & strversetext
                        End If
                        If intSongID = intCurSongID Then
                            sqlstr += ", " & sqlread(1).ToString & " " & sqlread(2).ToString & strversetext
                        Else
                            'update record for curid
                            If sqlstr <> "" Then

                                Try
                                    ' Quotes are doubled before the text is placed in the UPDATE.
                                    objSQLUpdate.CommandText = "Update ImportSongs set Bibleref = '" & Replace(sqlstr, "'", "''") & "' where SongID = " & intCurSongID
                                    objSQLUpdate.ExecuteNonQuery()
                                Catch ex As Exception
                                End Try            'reset sqlstr
                                sqlstr = ""
                            End If
                            sqlstr = sqlread(1).ToString & " " & sqlread(2).ToString & strversetext
                            intCurSongID = intSongID
                        End If

                    Catch ex As Exception

                    End Try

                End While
                sqlread.Close()
                If sqlstr <> "" Then
                    ' Writes the final song's references, which the loop never reaches through a
                    ' change of SongID.
                    objSQLUpdate.CommandText = "Update ImportSongs set Bibleref = '" & Replace(sqlstr, "'", "''") & "' where SongID = " & intCurSongID
                    objSQLUpdate.ExecuteNonQuery()
                End If
            Catch ex As Exception

            End Try
            objSQLConn.Close()
        End Using
        pSaveValid = True
    End Sub
    ''' <summary>
    ''' Stages chordAnnotations.xml into ImportSongChordAnnots as rows of song, page number and
    ''' annotation file name. importSelAnnots later copies the files named in pageAnnotation. An
    ''' empty file counts as success.
    ''' </summary>
    Private Sub getXMLSongAnnots(ByVal strFilter As Collection)
        Dim xDataSet As New DataSet
        Try
            For Each dt As DataTable In xDataSet.Tables
                dt.BeginLoadData()
            Next
            Dim xdtSong As New DataTable
            Dim xcolSongID As New DataColumn("SongID", GetType(Integer))
            xdtSong.Columns.Add(xcolSongID)
            Dim xcolpageNo As New DataColumn("pageNo", GetType(Integer))
            xdtSong.Columns.Add(xcolpageNo)
            Dim xcolpageAnnotation As New DataColumn("pageAnnotation", GetType(String))
            xdtSong.Columns.Add(xcolpageAnnotation)

            'get the import data
            xDataSet.ReadXml(backupFolder & "\data\chordAnnotations.xml", System.Data.XmlReadMode.InferSchema)

            If xDataSet.Tables.Count = 0 Then
                pSaveValid = True
                Exit Sub
            End If

            xdtSong = xDataSet.Tables(0)

            For Each dt As DataTable In xDataSet.Tables
                dt.EndLoadData()
            Next

            If xdtSong.Rows.Count = 0 Then
                pSaveValid = True
                Exit Sub
            End If


            Using objSQLConn As New VistaDBConnection(dbConnections.curConString)
                Try
                    Dim strQuery As String

                    strQuery = "SELECT * from ImportSongChordAnnots"

                    Dim destdtAdpt As New VistaDBDataAdapter(strQuery, objSQLConn)
                    destdtAdpt.Fill(xDataSet, "NewChordAnnots")

                    'Attempt to insert any records from the imported data that don't already exist in the local database...

                    Dim comm As New VistaDBCommand
                    If pboolFilterApplies Then
                        comm = New VistaDBCommand("IF EXISTS(Select songid from ImportSongIDs where songid = @SongID) Insert Into ImportSongChordAnnots(SongID, pageNo, pageAnnotation) values(@SongID, @pageNo, @pageAnnotation)", objSQLConn)
                    Else
                        comm = New VistaDBCommand("Insert Into ImportSongChordAnnots(SongID, pageNo, pageAnnotation) values(@SongID, @pageNo, @pageAnnotation)", objSQLConn)
                    End If
                    With comm
                        .Parameters.Add("@SongID", VistaDBType.Int, 4, "SongID")
                        .Parameters.Add("@pageNo", VistaDBType.NVarChar, 50, "pageNo")
                        .Parameters.Add("@pageAnnotation", VistaDBType.NVarChar, 50, "pageAnnotation")
                    End With

                    destdtAdpt.InsertCommand = comm

                    Dim dt As New DataTable
                    Dim MergeTable As DataTable = xDataSet.Tables("NewChordAnnots")
                    MergeTable.Merge(xdtSong, True, MissingSchemaAction.Ignore)
                    Dim dtchanges As DataTable = MergeTable.GetChanges(DataRowState.Added)
                    Dim i As Int32
                    If Not dtchanges Is Nothing Then
                        destdtAdpt.Update(dtchanges)
                        xDataSet.AcceptChanges()
                        pSaveValid = True
                    End If

                Catch ex As Exception
                    pSaveValid = False
                    pcurError = ex.Message
                End Try
                objSQLConn.Close()
            End Using
        Catch ex As Exception
            pSaveValid = False
            pcurError = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Stages BibleRefs.xml into ImportBibleLink, with BookID, chapter, verse text and verse range.
    ''' checkBibleStr later reads these rows with the Bible table to rebuild Bibleref, and
    ''' InsertSongs copies them into BibleLink.
    ''' </summary>
    Private Sub getXMLSongBibleRefs(ByVal strfilter As Collection)
        Dim xDataSet As New DataSet
        Try
            For Each dt As DataTable In xDataSet.Tables
                dt.BeginLoadData()
            Next
            Dim xdtSong As New DataTable
            Dim xcolBookID As New DataColumn("BookID", GetType(Integer))
            xdtSong.Columns.Add(xcolBookID)
            Dim xcolSongID As New DataColumn("SongID", GetType(Integer))
            xdtSong.Columns.Add(xcolSongID)
            Dim xcolChapter As New DataColumn("Chapter", GetType(Integer))
            xdtSong.Columns.Add(xcolChapter)
            Dim xcolVerses As New DataColumn("Verses", GetType(String))
            xdtSong.Columns.Add(xcolVerses)
            Dim xcolFrom As New DataColumn("verseFrom", GetType(Integer))
            xdtSong.Columns.Add(xcolFrom)
            Dim xcolTo As New DataColumn("verseTo", GetType(Integer))
            xdtSong.Columns.Add(xcolTo)

            'get the import data
            xDataSet.ReadXml(backupFolder & "\data\BibleRefs.xml", System.Data.XmlReadMode.InferSchema)

            If xDataSet.Tables.Count = 0 Then
                pSaveValid = True
                Exit Sub
            End If

            xdtSong = xDataSet.Tables(0)

            For Each dt As DataTable In xDataSet.Tables
                dt.EndLoadData()
            Next

            If xdtSong.Rows.Count = 0 Then
                pSaveValid = True
                Exit Sub
            End If

            Using objSQLConn As New VistaDBConnection(dbConnections.curConString)
                Try
                    Dim strQuery As String

                    strQuery = "SELECT * from ImportBibleLink"

                    Dim destdtAdpt As New VistaDBDataAdapter(strQuery, objSQLConn)
                    destdtAdpt.Fill(xDataSet, "NewBibleRefs")

                    'Attempt to insert any records from the imported data that don't already exist in the local database...

                    Dim comm As New VistaDBCommand
                    If pboolFilterApplies Then
                        comm = New VistaDBCommand("IF EXISTS(Select songid from ImportSongIDs where songid = @SongID) Insert Into ImportBibleLink(BookID, SongID, Chapter, Verses, verseFrom, verseTo) values(@BookID, @SongID, @Chapter, @Verses, @verseFrom, @verseTo)", objSQLConn)
                    Else
                        comm = New VistaDBCommand("Insert Into ImportBibleLink(BookID, SongID, Chapter, Verses, verseFrom, verseTo) values(@BookID, @SongID, @Chapter, @Verses, @verseFrom, @verseTo)", objSQLConn)
                    End If
                    With comm
                        .Parameters.Add("@BookID", VistaDBType.Int, 4, "BookID")
                        .Parameters.Add("@SongID", VistaDBType.Int, 4, "SongID")
                        .Parameters.Add("@Chapter", VistaDBType.Int, 4, "Chapter")
                        .Parameters.Add("@Verses", VistaDBType.NVarChar, 50, "Verses")
                        .Parameters.Add("@verseFrom", VistaDBType.Int, 4, "verseFrom")
                        .Parameters.Add("@verseTo", VistaDBType.Int, 4, "verseTo")
                    End With

                    destdtAdpt.InsertCommand = comm

                    Dim dt As New DataTable
                    Dim MergeTable As DataTable = xDataSet.Tables("NewBibleRefs")
                    MergeTable.Merge(xdtSong, True, MissingSchemaAction.Ignore)
                    Dim dtchanges As DataTable = MergeTable.GetChanges(DataRowState.Added)
                    Dim i As Int32
                    If Not dtchanges Is Nothing Then
                        destdtAdpt.Update(dtchanges)
                        xDataSet.AcceptChanges()
                        pSaveValid = True
                    End If

                Catch ex As Exception
                    pSaveValid = False
                    pcurError = ex.Message
                End Try
                objSQLConn.Close()
            End Using
        Catch ex As Exception
            pSaveValid = False
            pcurError = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Adds one typed column for each ImportSongs field to the passed table, changing it in place.
    ''' </summary>
    Private Sub createSongCols(ByVal dt As DataTable)
        Dim xcolSongID As New DataColumn("SongID", GetType(Integer))
        dt.Columns.Add(xcolSongID)
        Dim xcolMelody As New DataColumn("Melody", GetType(String))
        dt.Columns.Add(xcolMelody)
        Dim xcolSongKey As New DataColumn("SongKey", GetType(String))
        dt.Columns.Add(xcolSongKey)
        Dim xcolMinor As New DataColumn("Minor", GetType(Boolean))
        dt.Columns.Add(xcolMinor)
        Dim xcolUseImage As New DataColumn("UseImage", GetType(Boolean))
        dt.Columns.Add(xcolUseImage)
        Dim xcolSongFile As New DataColumn("SongFile", GetType(String))
        dt.Columns.Add(xcolSongFile)
        Dim xcolAudioPath As New DataColumn("AudioPath", GetType(String))
        dt.Columns.Add(xcolAudioPath)
        Dim xcolNotes As New DataColumn("Notes", GetType(String))
        dt.Columns.Add(xcolNotes)
        Dim xcolFSize As New DataColumn("FSize", GetType(Integer))
        dt.Columns.Add(xcolFSize)
        Dim xcolImgToPage As New DataColumn("ImgToPage", GetType(Integer))
        dt.Columns.Add(xcolImgToPage)
        Dim xcolDefaultTitle As New DataColumn("DefaultTitle", GetType(String))
        dt.Columns.Add(xcolDefaultTitle)
        Dim xcolCreateDate As New DataColumn("CreateDate", GetType(DateTime))
        dt.Columns.Add(xcolCreateDate)
        Dim xcolTempo As New DataColumn("Tempo", GetType(Integer))
        dt.Columns.Add(xcolTempo)
        Dim xcolMeasure As New DataColumn("Measure", GetType(Integer))
        dt.Columns.Add(xcolMeasure)
        Dim xcolFirstLine As New DataColumn("FirstLine", GetType(String))
        dt.Columns.Add(xcolFirstLine)
        Dim xcolAuthor As New DataColumn("Author", GetType(String))
        dt.Columns.Add(xcolAuthor)
        Dim xcolCopyright As New DataColumn("CopyrightInfo", GetType(String))
        dt.Columns.Add(xcolCopyright)
        Dim xcolLyricsFile As New DataColumn("LyricsFile", GetType(String))
        dt.Columns.Add(xcolLyricsFile)
        Dim xcolkeyFlat As New DataColumn("keyFlat", GetType(Boolean))
        dt.Columns.Add(xcolkeyFlat)
        Dim xcolDefaultDisplay As New DataColumn("DefaultDisplay", GetType(String))
        dt.Columns.Add(xcolDefaultDisplay)
        Dim xcolSongType As New DataColumn("SongType", GetType(Integer))
        dt.Columns.Add(xcolSongType)
        Dim xcolCapoKey As New DataColumn("CapoKey", GetType(String))
        dt.Columns.Add(xcolCapoKey)
        Dim xcolDisplayCapo As New DataColumn("DisplayCapo", GetType(Boolean))
        dt.Columns.Add(xcolDisplayCapo)
        Dim xcolTopicList As New DataColumn("TopicList", GetType(String))
        dt.Columns.Add(xcolTopicList)
        Dim xcolBibleref As New DataColumn("Bibleref", GetType(String))
        dt.Columns.Add(xcolBibleref)
        Dim xcolSBSong As New DataColumn("SBSong", GetType(Boolean))
        dt.Columns.Add(xcolSBSong)
        Dim xcolMaintDate As New DataColumn("MaintDate", GetType(DateTime))
        dt.Columns.Add(xcolMaintDate)
        Dim xcolsongGUID As New DataColumn("songGUID", GetType(String))
        dt.Columns.Add(xcolsongGUID)
        Dim xcolpublisherID As New DataColumn("publisherID", GetType(Integer))
        dt.Columns.Add(xcolpublisherID)
        Dim xcolPMBoxID As New DataColumn("PMBoxID", GetType(Integer))
        dt.Columns.Add(xcolPMBoxID)
        Dim xcolChordSheet As New DataColumn("ChordSheet", GetType(String))
        dt.Columns.Add(xcolChordSheet)
        Dim xcolLyricsText As New DataColumn("LyricsText", GetType(String))
        dt.Columns.Add(xcolLyricsText)
        Dim xcolCCLINumber As New DataColumn("CCLINumber", GetType(String))
        dt.Columns.Add(xcolCCLINumber)
        Dim xcolLanguage As New DataColumn("Language", GetType(Integer))
        dt.Columns.Add(xcolLanguage)
        Dim xcolDisplayHorizontal As New DataColumn("DisplayHorizontal", GetType(Boolean))
        dt.Columns.Add(xcolDisplayHorizontal)
        Dim xcolPPSBoth As New DataColumn("ppsBoth", GetType(Int16))
        dt.Columns.Add(xcolPPSBoth)
        Dim xcolPPSChords As New DataColumn("ppsChords", GetType(Int16))
        dt.Columns.Add(xcolPPSChords)
        Dim xcolPPSMusic As New DataColumn("ppsMusic", GetType(Int16))
        dt.Columns.Add(xcolPPSMusic)
        Dim xcolmusicKey As New DataColumn("musicKey", GetType(String))
        dt.Columns.Add(xcolmusicKey)

    End Sub

    ''' <summary>
    ''' Runs getXMLSongLibraries when pSaveValid is True and SongLibs.xml exists. That method joins
    ''' on the live Songs table, so it finds songs only after InsertSongs has run. strIDs is passed
    ''' through unchanged.
    ''' </summary>
    Public Sub ImportLibraries(ByVal strFilter As Collection, ByVal strIDs As String)
        'Imports song libraies too
        If pSaveValid Then
            If My.Computer.FileSystem.FileExists(backupFolder & "\data\SongLibs.xml") Then
                Call getXMLSongLibraries(strFilter, strIDs)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Final import stage. It normalises ImportSongs defaults (skipped for PM5 packages), then in
    ''' one transaction deletes songs being overwritten when asked, and copies the staged songs and
    ''' their details into the live tables. New local SongIDs come from the Songs insert, and every
    ''' dependent insert finds them by joining Songs to ImportSongs on songGUID. The commit happens
    ''' only if pSaveValid is True at the end, so it must be True on entry.
    ''' </summary>
    Public Sub InsertSongs()
        If pboolPM5zip = False Then
            Using objSQLConn As New VistaDBConnection(dbConnections.curConString)
                Try
                    objSQLConn.Open()
                    Try
                        Dim objSQLComm As New VistaDBCommand
                        objSQLComm.Connection = objSQLConn
                        objSQLComm.CommandType = CommandType.Text

                        'Confirm that all default values are set correctly
                        objSQLComm.CommandText = "Update ImportSongs set ppsBoth = CONVERT(Int,SUBSTRING(REPLICATE('0',6 - LEN(CONVERT(char(6),imgtopage))) + CONVERT(char(6),imgtopage),1,2)), " & _
                            "ppschords = CONVERT(Int,SUBSTRING(REPLICATE('0',6 - LEN(CONVERT(char(6),imgtopage))) + CONVERT(char(6),imgtopage),3,2)), " & _
                            "ppsmusic = CONVERT(Int,SUBSTRING(REPLICATE('0',6 - LEN(CONVERT(char(6),imgtopage))) + CONVERT(char(6),imgtopage),5,2)) " & _
                            "where ppsboth = 0 and ppschords = 0 and ppsmusic = 0 and imgtopage < 100000; " & _
                            "Update Importsongs set ppsboth = CONVERT(Int,substring(CONVERT(char(6),imgtopage),2,1)), " & _
                            "ppschords = CONVERT(Int,substring(CONVERT(char(6),imgtopage),3,2)), " & _
                            "ppsmusic = CONVERT(Int,substring(CONVERT(char(6),imgtopage),5,2)) " & _
                            "where ppsboth = 0 and ppschords = 0 and ppsmusic = 0 and imgtopage > 100000; " & _
                            "Update Importsongs set musicKey = songKey where musicKey is null or musicKey = '';"
                        objSQLComm.ExecuteNonQuery()
                        Try
                            ' Staged images without a musicKey take their song's musicKey, which
                            ' the batch above has just filled from SongKey where it was empty. A
                            ' failure here is ignored.
                            objSQLComm.CommandText = "Update ImportsongImages set Importsongimages.musicKey = Importsongs.musickey from Importsongs inner join ImportsongImages on Importsongs.songid = Importsongimages.songid where Importsongimages.musickey is null; "
                            objSQLComm.ExecuteNonQuery()
                        Catch ex As Exception
                        End Try

                        ' The order matters. DefaultDisplay is set from UseImage first (1 for
                        ' images, 0 otherwise), then forced to 2 where ImgToPage is above 100000,
                        ' and only after that are zero ppsChords or ppsMusic values raised to 1
                        ' for display 0 or 1. For example, a song with UseImage 1 and ImgToPage
                        ' 120304 ends with DefaultDisplay 2.
                        objSQLComm.CommandText = "update ImportSongs set FirstLine = DefaultTitle where FirstLine is null; " & _
"update ImportSongs set DefaultDisplay = 0 where DefaultDisplay is null; " & _
"update ImportSongs set DefaultDisplay = 1 where useimage = 1; " & _
"update ImportSongs set DefaultDisplay = 0 where useimage = 0; " & _
"update ImportSongs set DefaultDisplay = 2 where imgtopage > 100000; " & _
"update ImportSongs set ppschords = 1 where ppschords = 0 and defaultdisplay = 0; " & _
"update ImportSongs set ppsmusic = 1 where ppsmusic = 0 and defaultdisplay = 1; " & _
"update ImportSongs set keyFlat = 1 where keyFlat is null;" & _
"update ImportSongs set CapoKey = SongKey where CapoKey is null; " & _
"update ImportSongs set DisplayCapo = 0 where DisplayCapo is null; " & _
"update ImportSongs set publisherID = 0 where publisherID is null; " & _
"update ImportSongs set PMboxID = 0 where PMboxID is null; " & _
"update ImportSongs set ChordSheet = '' where ChordSheet is null; " & _
"update ImportSongs set LyricsText = '' where LyricsText is null; " & _
"update ImportSongs set CCLINumber = '' where CCLINumber is null;"

                        objSQLComm.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                    objSQLConn.Close()
                Catch ex As Exception
                End Try
            End Using
        End If

        Using objSQLConn As New VistaDBConnection(dbConnections.curConString)
            Try
                objSQLConn.Open()
                ' Everything from here on shares this transaction, so a rollback undoes the
                ' deletes and the inserts alike.
                Dim objtrans As VistaDBTransaction = objSQLConn.BeginTransaction
                Try
                    Dim objSQLComm As New VistaDBCommand
                    objSQLComm.CommandType = CommandType.Text
                    objSQLComm.Connection = objSQLConn
                    objSQLComm.Transaction = objtrans

                    'Insert all songs that have been imported and don't already exist in the local database, and proceed with
                    'inserting all the associated/dependent records... 
                    If pOverwrite = True Then
                        If gDuplicateImportGUIDs <> "" Then
                            objSQLComm.CommandText = "delete from songTitles where songID IN(" & gDuplicateImportGUIDs & "); " & _
                                "delete from songImages where songID IN(" & gDuplicateImportGUIDs & "); " & _
                                "delete from SongChordAnnots where songID IN(" & gDuplicateImportGUIDs & "); " & _
                                "delete from BibleLink where songID IN(" & gDuplicateImportGUIDs & "); " & _
                                "delete from TopicLink where songID IN(" & gDuplicateImportGUIDs & "); " & _
                                "delete from AuthorLink where songID IN(" & gDuplicateImportGUIDs & "); " & _
                                "delete from SongBook where songID IN(" & gDuplicateImportGUIDs & "); " & _
                                "delete from SongLinks where songID IN(" & gDuplicateImportGUIDs & "); " & _
                                "delete from PlaylistDetails where SongID IN(" & gDuplicateImportGUIDs & "); " & _
                                "delete from SongChordLines where songID IN(" & gDuplicateImportGUIDs & "); " & _
                                "delete from [Statistics] where songID IN(" & gDuplicateImportGUIDs & "); " & _
                                "delete from Songs where songID IN(" & gDuplicateImportGUIDs & "); "

                            objSQLComm.ExecuteNonQuery()
                        End If
                    End If

                    ' SongID is left out, so Songs assigns new IDs, and CreateDate becomes the
                    ' time of import. Every staged row is copied, because any filtering happened
                    ' during staging.
                    objSQLComm.CommandText = "Insert Into Songs(Melody, SongKey, Minor, UseImage, SongFile, AudioPath, Notes, FSize, ImgToPage, DefaultTitle, CreateDate, Tempo, Measure, FirstLine, Author, CopyrightInfo, LyricsFile, keyFlat, DefaultDisplay, SongType, CapoKey, DisplayCapo, TopicList, Bibleref, SBSong, MaintDate, songGUID, publisherID, PMboxID, ChordSheet, LyricsText, CCLINumber, [Language], DisplayHorizontal, ppsBoth, ppsChords, ppsMusic, musicKey) " & _
                        "Select Melody, SongKey, Minor, UseImage, SongFile, AudioPath, Notes, FSize, ImgToPage, DefaultTitle, GETDATE(), Tempo, Measure, FirstLine, Author, CopyrightInfo, LyricsFile, keyFlat, DefaultDisplay, SongType, CapoKey, DisplayCapo, TopicList, bibleref, SBSong, MaintDate, songGUID, publisherID, PMboxID, ChordSheet, LyricsText, CCLINumber, [Language], DisplayHorizontal, ppsBoth, ppsChords, ppsMusic, musicKey From ImportSongs;"

                    ' Zero inserted songs, or zero inserted titles, sets pSaveValid False, which
                    ' leads to rollback.
                    If objSQLComm.ExecuteNonQuery = 0 Then
                        pSaveValid = False
                        pcurError = "Error - Unable to insert songs."
                    Else
                        ' distinct drops duplicate (SongID, title) pairs before they reach
                        ' SongTitles.
                        objSQLComm.CommandText = "Insert Into SongTitles Select distinct Songs.SongID, ImportSongTitles.title " & _
                            "from Songs " & _
                            "Inner join ImportSongs on Songs.songGUID = ImportSongs.songGUID " & _
                            "Inner join ImportSongTitles on ImportSongs.SongID = ImportSongTitles.SongID;"
                        If objSQLComm.ExecuteNonQuery = 0 Then
                            pSaveValid = False
                            pcurError = "Error - unable to insert titles."
                        End If
                    End If
                    If pSaveValid Then

                        ' Images, annotations and Bible links run as one batch with no row-count
                        ' check, so a song with none of them still commits.
                        objSQLComm.CommandText = "Insert into SongImages Select distinct Songs.SongID, ImportSongImages.ImgPath, ImportSongImages.Posn, ImportSongImages.imgAnnotation, ImportSongImages.JumpMark,  ImportSongImages.JumpMarkType, ImportSongImages.musicKey " & _
                        "from Songs " & _
                        "Inner join ImportSongs on Songs.songGUID = ImportSongs.songGUID " & _
                        "Inner join ImportSongImages on ImportSongs.SongID = ImportSongImages.SongID; " & _
                        "Insert into SongChordAnnots Select distinct Songs.SongID, ImportSongChordAnnots.pageNo, ImportSongChordAnnots.pageAnnotation " & _
                        "from Songs " & _
                        "Inner join ImportSongs on Songs.songGUID = ImportSongs.songGUID " & _
                        "Inner join ImportSongChordAnnots on ImportSongs.SongID = ImportSongChordAnnots.SongID; " & _
                        "Insert into BibleLink " & _
                        "select distinct ImportBibleLink.BookID, Songs.SongID, ImportBibleLink.Chapter, ImportBibleLink.Verses, ImportBibleLink.verseFrom, ImportBibleLink.verseTo " & _
                        "from Songs " & _
                        "inner join ImportSongs on Songs.songGUID = ImportSongs.songGUID " & _
                        "Inner Join ImportBibleLink on ImportSongs.SongID = ImportBibleLink.SongID; "

                        objSQLComm.ExecuteNonQuery()

                        'Create authors where required...
                        '================================
                        Dim objSPcomm As New VistaDBCommand
                        Dim int As Integer = 0
                        Dim intID As Integer = 0

                        objSPcomm.CommandType = CommandType.StoredProcedure
                        objSPcomm.Connection = objSQLConn
                        objSPcomm.Transaction = objtrans
                        ' Author rows are read with the new local SongID from the GUID join. Each
                        ' name goes to the AddAuthor stored procedure, and its @Identity output is
                        ' then linked to the song with AddSongAuthor.
                        objSQLComm.CommandText = "select Songs.SongID, ImportAuthors.Surname, ImportAuthors.Forename from Songs " & _
                        "inner join ImportSongs on Songs.songGUID = ImportSongs.songGUID " & _
                        "INNER JOIN ImportAuthors on ImportSongs.SongID = ImportAuthors.SongID;"
                        ' This reader stays open while objSPcomm runs the procedures on the same
                        ' connection and transaction.
                        Dim sqlread As VistaDBDataReader = objSQLComm.ExecuteReader
                        While sqlread.Read
                            int = sqlread.GetInt32(0)
                            With objSPcomm
                                .CommandText = "AddAuthor"
                                .Parameters.Clear()
                                .Parameters.Add("@Surname", VistaDBType.NVarChar)
                                .Parameters.Add("@Forename", VistaDBType.NVarChar)
                                .Parameters.Add("@Identity", VistaDBType.Int)
                                .Parameters("@Identity").Direction = ParameterDirection.Output
                                .Parameters("@Surname").Value = sqlread.GetString(1)
                                .Parameters("@Forename").Value = sqlread.GetString(2)
                                objSPcomm.ExecuteNonQuery()

                                intID = CInt(.Parameters("@Identity").Value)
                                ' An @Identity of 0 or less skips the link, leaving the song
                                ' without that author instead of failing.
                                If intID > 0 Then
                                    .Parameters.Clear()
                                    .CommandText = "AddSongAuthor"
                                    .Parameters.Add("@AuthorID", VistaDBType.Int)
                                    .Parameters.Add("@SongID", VistaDBType.Int)
                                    .Parameters("@SongID").Value = int
                                    .Parameters("@AuthorID").Value = intID
                                    objSPcomm.ExecuteNonQuery()
                                End If
                            End With
                        End While
                        ' Closed before objSQLComm is reused for the topic query.
                        sqlread.Close()

                        objSQLComm.CommandText = "Select Songs.SongID, ImportTopics.Topic from Songs inner join ImportSongs on Songs.songGUID = ImportSongs.songGUID " & _
                            "INNER JOIN ImportTopics on ImportSongs.SongID = ImportTopics.SongID;"

                        ' Topics follow the same two-step pattern through AddTopic and
                        ' AddSongTopic. CommandType is set again because the same objSPcomm
                        ' carries over from the author loop.
                        sqlread = objSQLComm.ExecuteReader
                        intID = 0
                        While sqlread.Read
                            int = sqlread.GetInt32(0)
                            With objSPcomm
                                .Parameters.Clear()
                                .CommandText = "AddTopic"
                                .CommandType = CommandType.StoredProcedure
                                .Parameters.Add("@Topic", VistaDBType.NVarChar)
                                .Parameters.Add("@Identity", VistaDBType.Int)
                                .Parameters("@Identity").Direction = ParameterDirection.Output
                                .Parameters("@Topic").Value = sqlread.GetString(1)
                                objSPcomm.ExecuteNonQuery()
                                intID = CInt(.Parameters("@Identity").Value)
                                If intID > 0 Then
                                    .Parameters.Clear()
                                    .CommandText = "AddSongTopic"
                                    .Parameters.Add("@SongID", VistaDBType.Int)
                                    .Parameters("@SongID").Value = int
                                    .Parameters.Add("@TopicID", VistaDBType.Int)
                                    .Parameters("@TopicID").Value = intID
                                    objSPcomm.ExecuteNonQuery()
                                End If
                            End With
                        End While
                        sqlread.Close()
                    End If
                Catch ex As Exception
                    pSaveValid = False
                    pcurError = ex.Message
                End Try
                ' pSaveValid decides the outcome: True commits everything, and False rolls back
                ' everything, including the overwrite deletes.
                If pSaveValid = True Then
                    objtrans.Commit()
                Else
                    objtrans.Rollback()
                End If
            Catch ex As Exception
                pSaveValid = False
                pcurError = ex.Message
            End Try
            objSQLConn.Close()

        End Using
    End Sub
    ''' <summary>
    ''' Replaces the contents of ImportPlaylist with the rows of the playlist XML at strPath. The
    ''' table is emptied first, and the file is read only if that succeeded. A file that cannot be
    ''' read, or that has no tables, ends the method without a message and leaves the staging table
    ''' empty; a table with no rows sets an error. ImportAllPlaylists then turns the staged rows
    ''' into playlists.
    ''' </summary>
    Public Sub ImportXMLPlaylist(strPath As String)
        Dim xDataSet As New DataSet
        Using objSQLConn As New VistaDBConnection(dbConnections.curConString)
            Try
                objSQLConn.Open()
                Dim objSQLComm As New VistaDBCommand
                ' Earlier staged playlist rows are discarded, so only this file's rows are
                ' imported.
                objSQLComm.CommandText = "Delete from ImportPlaylist"
                objSQLComm.CommandType = CommandType.Text
                objSQLComm.Connection = objSQLConn
                Try
                    objSQLComm.ExecuteNonQuery()
                    pSaveValid = True
                Catch ex As Exception
                    pSaveValid = False
                    pcurError = ex.Message
                End Try
            Catch ex As Exception
                pSaveValid = False
                pcurError = ex.Message
            End Try
            objSQLConn.Close()
        End Using
        If pSaveValid = True Then
            Try
                For Each dt As DataTable In xDataSet.Tables
                    dt.BeginLoadData()
                Next
                Dim xdtSong As New DataTable

                Call createPLSongCols(xdtSong)

                'get the import data
                Try
                    xDataSet.ReadXml(strPath, System.Data.XmlReadMode.InferSchema)
                Catch ex As Exception
                    Exit Sub
                End Try
                If xDataSet.Tables.Count = 0 Then
                    Exit Sub
                End If

                xdtSong = xDataSet.Tables(0)

                For Each dt As DataTable In xDataSet.Tables
                    dt.EndLoadData()
                Next
                ' A file whose first table has no rows is the one case here that reports a
                ' message.
                If xdtSong.Rows.Count = 0 Then
                    pSaveValid = False
                    pcurError = "No records in the import file!"
                Else
                    Using objSQLConn As New VistaDBConnection(dbConnections.curConString)
                        Try
                            Dim strQuery As String

                            strQuery = "SELECT * from ImportPlaylist"

                            Dim destdtAdpt As New VistaDBDataAdapter(strQuery, objSQLConn)
                            ' Fill gives the merge a "NewPlaylist" table; ImportPlaylist was just
                            ' emptied, so every merged row arrives as new.
                            destdtAdpt.Fill(xDataSet, "NewPlaylist")

                            'Attempt to insert any records from the imported data that don't already exist in the local database...

                            Dim comm As New VistaDBCommand("Insert Into ImportPlaylist(PLID, SongID, SongKey, UseImage, Notes, FSize, ImgToPage, CreateDate, LyricsFile, DefaultDisplay, SongType, Background, posn, PowerPointPath, SongFile, keyFlat, Title, TransVal, PLName, CapoKey, DisplayCapo, TopicList, Bibleref, SBSong, MaintDate, SongGUID, publisherID, PMboxID) values(@PLID, @SongID, @SongKey, @UseImage, @Notes, @FSize, @ImgToPage, GETDATE(), @LyricsFile, @DefaultDisplay, @SongType, @Background, @posn, @PowerPointPath, @SongFile, @keyFlat, @Title, @TransVal, @PLName, @CapoKey, @DisplayCapo, @TopicList, @Bibleref, @SBSong, @MaintDate, @songGUID, @publisherID, @PMboxID)", objSQLConn)
                            With comm
                                .Parameters.Add("@PLID", VistaDBType.Int, 4, "PLID")
                                .Parameters.Add("@SongID", VistaDBType.Int, 4, "SongID")
                                .Parameters.Add("@SongKey", VistaDBType.NVarChar, 50, "SongKey")
                                .Parameters.Add("@UseImage", VistaDBType.Bit, 1, "UseImage")
                                .Parameters.Add("@Notes", VistaDBType.NVarChar, 500, "Notes")
                                .Parameters.Add("@FSize", VistaDBType.Int, 4, "FSize")
                                .Parameters.Add("@ImgToPage", VistaDBType.Int, 4, "ImgToPage")
                                .Parameters.Add("@LyricsFile", VistaDBType.NText)
                                .Parameters("@LyricsFile").SourceColumn = "LyricsFile"
                                .Parameters.Add("@DefaultDisplay", VistaDBType.Int, 4, "DefaultDisplay")
                                .Parameters.Add("@SongType", VistaDBType.Int, 4, "SongType")
                                .Parameters.Add("@Background", VistaDBType.NVarChar, 50, "Background")
                                .Parameters.Add("@Posn", VistaDBType.Int, 4, "Posn")
                                .Parameters.Add("@PowerPointPath", VistaDBType.NVarChar, 500, "PowerPointPath")
                                .Parameters.Add("@SongFile", VistaDBType.NText)
                                .Parameters("@SongFile").SourceColumn = "SongFile"
                                .Parameters.Add("@keyFlat", VistaDBType.Bit, 1, "keyFlat")
                                .Parameters.Add("@Title", VistaDBType.NVarChar, 50, "Title")
                                .Parameters.Add("@TransVal", VistaDBType.Int, 4, "TransVal")
                                .Parameters.Add("@PLName", VistaDBType.NVarChar, 30, "PLName")
                                .Parameters.Add("@CapoKey", VistaDBType.NVarChar, 50, "CapoKey")
                                .Parameters.Add("@DisplayCapo", VistaDBType.Bit, 1, "DisplayCapo")
                                .Parameters.Add("@TopicList", VistaDBType.NVarChar, 500, "TopicList")
                                .Parameters.Add("@Bibleref", VistaDBType.NVarChar)
                                .Parameters("@Bibleref").SourceColumn = "Bibleref"
                                .Parameters.Add("@SBSong", VistaDBType.Bit, 1, "SBSong")
                                .Parameters.Add("@MaintDate", VistaDBType.DateTime)
                                .Parameters("@MaintDate").SourceColumn = "MaintDate"
                                .Parameters.Add("@songGUID", VistaDBType.NVarChar, 50, "songGUID")
                                .Parameters.Add("@publisherID", VistaDBType.Int, 4, "publisherID")
                                .Parameters.Add("@PMboxID", VistaDBType.Int, 4, "PMboxID")
                            End With

                            destdtAdpt.InsertCommand = comm
                            Dim dt As New DataTable
                            Dim MergeTable As DataTable = xDataSet.Tables("NewPlaylist")
                            MergeTable.Merge(xdtSong, True, MissingSchemaAction.Ignore)
                            Dim dtchanges As DataTable = MergeTable.GetChanges(DataRowState.Added)
                            Dim i As Int32
                            If Not dtchanges Is Nothing Then
                                ' InsertCommand runs once for each merged row still marked Added.
                                destdtAdpt.Update(dtchanges)
                                xDataSet.AcceptChanges()
                                pSaveValid = True
                            End If
                            objSQLConn.Close()
                        Catch ex As Exception
                            pSaveValid = False
                            pcurError = ex.Message
                        End Try
                    End Using
                End If
            Catch ex As Exception
                pSaveValid = False
                pcurError = ex.Message
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Turns the staged ImportPlaylist rows into playlists. Rows whose songGUID has no local song
    ''' are deleted and the rest take the local SongID, then one playlist is created per distinct
    ''' PLName and its details are inserted. pSaveValid is False when nothing reaches
    ''' PlaylistDetails. Errors after the connection opens are swallowed, while an open failure is
    ''' shown in a message box.
    ''' </summary>
    Public Sub ImportAllPlaylists()
        Dim intRows As Integer
        Using objSQLConn As New VistaDBConnection(dbConnections.curConString)
            Try
                objSQLConn.Open()
                Try
                    Dim objSQLComm As New VistaDBCommand
                    ' The UPDATE replaces the exporter's SongID with the local SongID that has the
                    ' same songGUID, so every detail points at an existing song.
                    objSQLComm.CommandText = "delete from ImportPlaylist where songGUID NOT in(Select songs.songGUID from Songs); " & _
                        "UPDATE ImportPlaylist set ImportPlaylist.SongID = Songs.SongID from Songs INNER JOIN ImportPlaylist on ImportPlaylist.songGUID = Songs.songGUID"
                    objSQLComm.CommandType = CommandType.Text
                    objSQLComm.Connection = objSQLConn
                    intRows = objSQLComm.ExecuteNonQuery()

                    If intRows > 0 Then
                        pSaveValid = True
                        ' One Playlists row is created for each distinct PLName, and details are
                        ' tied to it by PLName among the playlists created here, so a playlist of
                        ' the same name already in the database is left alone. The PLID from the
                        ' file is not used.
                        objSQLComm.CommandText = "Select max(PLID) from Playlists"
                        Dim lastPLID As Object = objSQLComm.ExecuteScalar()
                        ' One row per distinct PLName, so several playlists with the same name in
                        ' the file become a single playlist.
                        objSQLComm.CommandText = "INSERT INTO Playlists(PLName, CreateDate, MaintDate) Select DISTINCT PLName, GETDATE(), GETDATE() from ImportPlaylist"
                        intRows = objSQLComm.ExecuteNonQuery()
                        If intRows > 0 Then
                            ' Joining on PLName with PLID above lastPLID attaches each staged
                            ' detail to the playlist created for its name just now; distinct drops
                            ' identical repeated rows.
                            objSQLComm.CommandText = "INSERT INTO PlaylistDetails(PLID, SongID, SongKey, UseImage, Notes, FSize, ImgtoPage, CreateDate, LyricsFile, DefaultDisplay, SongType, Background, posn, PowerPointPath, SongFile, keyFlat, Title, TransVal, CapoKey, DisplayCapo, TopicList, Bibleref, SBSong, MaintDate, songGUID, publisherID, PMBoxID) " & _
                                    "SELECT distinct Playlists.PLID, SongID, SongKey, UseImage, Notes, FSize, ImgtoPage, GETDATE(), LyricsFile, DefaultDisplay, SongType, Background, posn, PowerPointPath, SongFile, keyFlat, Title, TransVal, CapoKey, DisplayCapo, TopicList, Bibleref, SBSong, ImportPlaylist.MaintDate, songGUID, publisherID, PMboxID FROM ImportPlaylist, Playlists  " & _
                                    "where Playlists.PLName = ImportPlaylist.PLName and Playlists.PLID > @lastPLID"
                            ' An empty Playlists table makes max(PLID) NULL, which ExecuteScalar
                            ' returns as DBNull; it then becomes 0, so every new playlist
                            ' qualifies.
                            objSQLComm.Parameters.Add("@lastPLID", VistaDBType.Int).Value = If(IsDBNull(lastPLID), 0, lastPLID)
                            intRows = objSQLComm.ExecuteNonQuery()
                        End If
                        ' Also reached when the Playlists insert added nothing, since intRows then
                        ' still holds that 0.
                        If intRows = 0 Then
                            pSaveValid = False
                        End If
                    End If
                Catch ex As Exception
                End Try
            Catch ex As Exception
                ' Only a failure to open the connection reaches here; later errors are caught by
                ' the inner Try without a message.
                gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Adds the typed playlist detail columns to the passed table, changing it in place.
    ''' </summary>
    Private Sub createPLSongCols(ByVal dt As DataTable)
        Dim xcolPLID As New DataColumn("PLID", GetType(Integer))
        dt.Columns.Add(xcolPLID)
        Dim xcolSongID As New DataColumn("SongID", GetType(Integer))
        dt.Columns.Add(xcolSongID)
        Dim xcolSongKey As New DataColumn("SongKey", GetType(String))
        dt.Columns.Add(xcolSongKey)
        Dim xcolUseImage As New DataColumn("UseImage", GetType(Boolean))
        dt.Columns.Add(xcolUseImage)
        Dim xcolNotes As New DataColumn("Notes", GetType(String))
        dt.Columns.Add(xcolNotes)
        Dim xcolFSize As New DataColumn("FSize", GetType(Integer))
        dt.Columns.Add(xcolFSize)
        Dim xcolImgToPage As New DataColumn("ImgToPage", GetType(Integer))
        dt.Columns.Add(xcolImgToPage)
        Dim xcolCreateDate As New DataColumn("CreateDate", GetType(DateTime))
        dt.Columns.Add(xcolCreateDate)
        Dim xcolKeyFile As New DataColumn("LyricsFile", GetType(String))
        dt.Columns.Add(xcolKeyFile)
        Dim xcolDefaultDisplay As New DataColumn("DefaultDisplay", GetType(Integer))
        dt.Columns.Add(xcolDefaultDisplay)
        Dim xcolSongType As New DataColumn("SongType", GetType(Integer))
        dt.Columns.Add(xcolSongType)
        Dim xcolBackground As New DataColumn("Background", GetType(String))
        dt.Columns.Add(xcolBackground)
        Dim xcolPosn As New DataColumn("Posn", GetType(Integer))
        dt.Columns.Add(xcolPosn)
        Dim xcolPowerPointPath As New DataColumn("PowerPointPath", GetType(String))
        dt.Columns.Add(xcolPowerPointPath)
        Dim xcolSongFile As New DataColumn("SongFile", GetType(String))
        dt.Columns.Add(xcolSongFile)
        Dim xcolkeyFlat As New DataColumn("keyFlat", GetType(Boolean))
        dt.Columns.Add(xcolkeyFlat)
        Dim xcolTitle As New DataColumn("Title", GetType(String))
        dt.Columns.Add(xcolTitle)
        Dim xcolTransVal As New DataColumn("TransVal", GetType(Integer))
        dt.Columns.Add(xcolTransVal)
        Dim xcolPLName As New DataColumn("PLName", GetType(String))
        dt.Columns.Add(xcolPLName)
        Dim xcolCapoKey As New DataColumn("CapoKey", GetType(String))
        dt.Columns.Add(xcolCapoKey)
        Dim xcolDisplayCapo As New DataColumn("DisplayCapo", GetType(Boolean))
        dt.Columns.Add(xcolDisplayCapo)
        Dim xcolTopicList As New DataColumn("TopicList", GetType(String))
        dt.Columns.Add(xcolTopicList)
        Dim xcolBibleref As New DataColumn("Bibleref", GetType(String))
        dt.Columns.Add(xcolBibleref)
        Dim xcolSBSong As New DataColumn("SBSong", GetType(Boolean))
        dt.Columns.Add(xcolSBSong)
        Dim xcolMaintDate As New DataColumn("MaintDate", GetType(DateTime))
        dt.Columns.Add(xcolMaintDate)
        Dim xcolsongGUID As New DataColumn("songGUID", GetType(String))
        dt.Columns.Add(xcolsongGUID)
        Dim xcolpublisherID As New DataColumn("publisherID", GetType(Integer))
        dt.Columns.Add(xcolpublisherID)
        Dim xcolPMBoxID As New DataColumn("PMBoxID", GetType(Integer))
        dt.Columns.Add(xcolPMBoxID)
    End Sub
    ''' <summary>
    ''' Writes one playlist's detail rows, with its name taken from Playlists, to strxmlPath as XML.
    ''' intPL is an Integer, so the WHERE clause always holds a number. Query errors are swallowed
    ''' and leave no file, while write errors reach pSaveValid through WriteXmlToFile.
    ''' </summary>
    Public Sub exportPL(ByVal intPL As Integer, ByVal strxmlPath As String)
        Using objSQLConn As New VistaDBConnection(dbConnections.curConString)
            Try
                Dim strQuery As String

                ' The columns match those that ImportXMLPlaylist binds, including songGUID, which
                ' ImportAllPlaylists uses to find local songs.
                strQuery = "Select PlaylistDetails.PLID, SongID, SongKey, UseImage, Notes, FSize, ImgToPage, PlaylistDetails.CreateDate, LyricsFile, DefaultDisplay, SongType, Background, posn, PowerPointPath, SongFile, keyFlat, Title, TransVal, Playlists.PLName, " & _
                    "CapoKey, DisplayCapo, TopicList, Bibleref, SBSong, playlistdetails.MaintDate, songGUID, publisherID, PMboxID " & _
                    "From PlaylistDetails INNER JOIN Playlists on PlaylistDetails.PLID = Playlists.PLID " & _
                    "Where Playlists.PLID = " & intPL
                Dim objTableAdpt As New VistaDBDataAdapter(strQuery, objSQLConn)
                Dim objDataSet As New DataSet
                ' Fill names the result table "Playlist", which becomes the element name in the
                ' written XML.
                objTableAdpt.Fill(objDataSet, "Playlist")

                WriteXmlToFile(objDataSet, strxmlPath)
            Catch ex As Exception
            End Try
            objSQLConn.Close()
        End Using

    End Sub
    ''' <summary>
    ''' Returns the first table read from SongTitles.xml, or the prebuilt empty two-column table if
    ''' reading fails. An empty file sets pSaveValid False and a message, but the table is still
    ''' returned.
    ''' </summary>
    Public Function XMLSongTitlesdt() As DataTable
        Dim xDataSet As New DataSet
        Dim xdtSong As New DataTable
        Try
            Dim xcolTitle As New DataColumn("SongID", GetType(Integer))
            xdtSong.Columns.Add(xcolTitle)
            Dim xcolSongID As New DataColumn("Title", GetType(String))
            xdtSong.Columns.Add(xcolSongID)

            'get the import data
            xDataSet.ReadXml(backupFolder & "\data\SongTitles.xml", System.Data.XmlReadMode.InferSchema)

            If xDataSet.Tables.Count = 0 Then
                pSaveValid = False
                pcurError = "No titles can be found in the import folder"
            End If

            ' The file's inferred table replaces the prebuilt one, so the columns and types come
            ' from the XML.
            xdtSong = xDataSet.Tables(0)

            If xdtSong.Rows.Count = 0 Then
                pSaveValid = False
                pcurError = "No titles can be found in the import folder"
            End If

        Catch ex As Exception
            pSaveValid = False
            pcurError = ex.Message
        End Try
        Return xdtSong
    End Function
    ''' <summary>
    ''' Returns the first table of SongImages.xml, or the prebuilt empty table of image columns when
    ''' the file yields no tables or cannot be read. Only a read error sets pSaveValid False.
    ''' </summary>
    Public Function XMLSongImagesdt() As DataTable
        Dim xDataSet As New DataSet
        Dim xdtSong As New DataTable
        Try
            Dim xcolSongID As New DataColumn("SongID", GetType(Integer))
            xdtSong.Columns.Add(xcolSongID)
            Dim xcolImgPath As New DataColumn("ImgPath", GetType(String))
            xdtSong.Columns.Add(xcolImgPath)
            Dim xcolPosn As New DataColumn("Posn", GetType(Integer))
            xdtSong.Columns.Add(xcolPosn)
            Dim xcolAnnot As New DataColumn("imgAnnotation", GetType(String))
            xdtSong.Columns.Add(xcolAnnot)
            Dim xcolJumpMark As New DataColumn("JumpMark", GetType(String))
            xdtSong.Columns.Add(xcolJumpMark)
            Dim xcolJumpMarkType As New DataColumn("jumpMarkType", GetType(Int32))
            xdtSong.Columns.Add(xcolJumpMarkType)
            Dim xcolmusicKey As New DataColumn("musicKey", GetType(String))
            xdtSong.Columns.Add(xcolmusicKey)
            Dim xcolPartID As New DataColumn("PartID", GetType(Integer))
            xdtSong.Columns.Add(xcolPartID)
            Dim xcolPartName As New DataColumn("PartName", GetType(String))
            xdtSong.Columns.Add(xcolPartName)

            'get the import data
            xDataSet.ReadXml(backupFolder & "\data\SongImages.xml", System.Data.XmlReadMode.InferSchema)

            If xDataSet.Tables.Count > 0 Then
                xdtSong = xDataSet.Tables(0)
            End If
        Catch ex As Exception
            pSaveValid = False
            pcurError = ex.Message
        End Try
        Return xdtSong
    End Function
    ''' <summary>
    ''' Returns the first table of chordAnnotations.xml, or the prebuilt empty table of song, page
    ''' and annotation columns when none is read. A read error sets pSaveValid False.
    ''' </summary>
    Public Function XMLSongAnnotsdt() As DataTable
        Dim xDataSet As New DataSet
        Dim xdtSong As New DataTable
        Try
            Dim xcolSongID As New DataColumn("SongID", GetType(Integer))
            xdtSong.Columns.Add(xcolSongID)
            Dim xcolpageNo As New DataColumn("pageNo", GetType(Integer))
            xdtSong.Columns.Add(xcolpageNo)
            Dim xcolpageAnnotation As New DataColumn("pageAnnotation", GetType(String))
            xdtSong.Columns.Add(xcolpageAnnotation)

            'get the import data
            xDataSet.ReadXml(backupFolder & "\data\chordAnnotations.xml", System.Data.XmlReadMode.InferSchema)

            If xDataSet.Tables.Count > 0 Then
                xdtSong = xDataSet.Tables(0)
            End If
        Catch ex As Exception
            pSaveValid = False
            pcurError = ex.Message
        End Try
        Return xdtSong
    End Function

    ''' <summary>
    ''' Returns the first table of SongAuthors.xml, or an empty table of SongID, Surname and
    ''' Forename when the file yields none. A read error sets pSaveValid False.
    ''' </summary>
    Public Function XMLSongAuthors() As DataTable
        Dim xDataSet As New DataSet
        Dim xdtSong As New DataTable
        Try
            For Each dt As DataTable In xDataSet.Tables
                dt.BeginLoadData()
            Next
            Dim xcolSongID As New DataColumn("SongID", GetType(Integer))
            xdtSong.Columns.Add(xcolSongID)
            Dim xcolSurname As New DataColumn("Surname", GetType(String))
            xdtSong.Columns.Add(xcolSurname)
            Dim xcolForename As New DataColumn("Forename", GetType(String))
            xdtSong.Columns.Add(xcolForename)

            'get the import data
            xDataSet.ReadXml(backupFolder & "\data\SongAuthors.xml", System.Data.XmlReadMode.InferSchema)

            For Each dt As DataTable In xDataSet.Tables
                dt.EndLoadData()
            Next
            If xDataSet.Tables.Count > 0 Then
                xdtSong = xDataSet.Tables(0)
            End If
        Catch ex As Exception
            pSaveValid = False
            pcurError = ex.Message
        End Try
        Return xdtSong
    End Function

    ''' <summary>
    ''' Returns the first table of SongTopics.xml, or an empty table of SongID and Topic when the
    ''' file yields none. A read error sets pSaveValid False.
    ''' </summary>
    Public Function XMLSongTopicsdt() As DataTable
        Dim xDataSet As New DataSet
        Dim xdtSong As New DataTable
        Try
            For Each dt As DataTable In xDataSet.Tables
                dt.BeginLoadData()
            Next
            Dim xcolSongID As New DataColumn("SongID", GetType(Integer))
            xdtSong.Columns.Add(xcolSongID)
            Dim xcolSurname As New DataColumn("Topic", GetType(String))
            xdtSong.Columns.Add(xcolSurname)

            'get the import data
            xDataSet.ReadXml(backupFolder & "\data\SongTopics.xml", System.Data.XmlReadMode.InferSchema)

            For Each dt As DataTable In xDataSet.Tables
                dt.EndLoadData()
            Next
            If xDataSet.Tables.Count > 0 Then
                xdtSong = xDataSet.Tables(0)
            End If
        Catch ex As Exception
            pSaveValid = False
            pcurError = ex.Message
        End Try
        Return xdtSong
    End Function
    ''' <summary>
    ''' Returns the first table of BibleRefs.xml, or an empty table with the Bible link columns when
    ''' the file yields none. A read error sets pSaveValid False.
    ''' </summary>
    Public Function XMLSongBibleRefsdt() As DataTable
        Dim xDataSet As New DataSet
        Dim xdtSong As New DataTable
        Try
            For Each dt As DataTable In xDataSet.Tables
                dt.BeginLoadData()
            Next
            Dim xcolBookID As New DataColumn("BookID", GetType(Integer))
            xdtSong.Columns.Add(xcolBookID)
            Dim xcolSongID As New DataColumn("SongID", GetType(Integer))
            xdtSong.Columns.Add(xcolSongID)
            Dim xcolChapter As New DataColumn("Chapter", GetType(Integer))
            xdtSong.Columns.Add(xcolChapter)
            Dim xcolVerses As New DataColumn("Verses", GetType(String))
            xdtSong.Columns.Add(xcolVerses)
            Dim xcolFrom As New DataColumn("verseFrom", GetType(Integer))
            xdtSong.Columns.Add(xcolFrom)
            Dim xcolTo As New DataColumn("verseTo", GetType(Integer))
            xdtSong.Columns.Add(xcolTo)

            'get the import data
            xDataSet.ReadXml(backupFolder & "\data\BibleRefs.xml", System.Data.XmlReadMode.InferSchema)

            For Each dt As DataTable In xDataSet.Tables
                dt.EndLoadData()
            Next
            If xDataSet.Tables.Count > 0 Then
                xdtSong = xDataSet.Tables(0)
            End If
        Catch ex As Exception
            pSaveValid = False
            pcurError = ex.Message
        End Try
        Return xdtSong
    End Function
    ''' <summary>
    ''' Returns the first table of SongLibs.xml, or an empty table of SongID, SongNo and BookName
    ''' when the file yields none. A read error sets pSaveValid False.
    ''' </summary>
    Public Function XMLSongLibrariesdt() As DataTable
        Dim xDataSet As New DataSet
        Dim xdtSong As New DataTable
        Try
            For Each dt As DataTable In xDataSet.Tables
                dt.BeginLoadData()
            Next
            Dim xcolSongID As New DataColumn("SongID", GetType(Integer))
            xdtSong.Columns.Add(xcolSongID)
            Dim xcolSongNo As New DataColumn("SongNo", GetType(String))
            xdtSong.Columns.Add(xcolSongNo)
            Dim xcolBookName As New DataColumn("BookName", GetType(String))
            xdtSong.Columns.Add(xcolBookName)

            'get the import data
            xDataSet.ReadXml(backupFolder & "\data\SongLibs.xml", System.Data.XmlReadMode.InferSchema)

            For Each dt As DataTable In xDataSet.Tables
                dt.EndLoadData()
            Next
            If xDataSet.Tables.Count > 0 Then
                xdtSong = xDataSet.Tables(0)
            End If
        Catch ex As Exception
            pSaveValid = False
            pcurError = ex.Message
        End Try
        Return xdtSong
    End Function

End Class
