''' <summary>
''' Imports songs from an exported archive in two panels. The first panel picks a .pmz5 or .pmz4
''' file. btnNext extracts it into a fresh temp folder, checks it, and loads data\Songs.xml into
''' dtExport, which lbTitles shows through dv. The second panel moves songs between that archive
''' list and the import list (dtImport, shown in lbExport), and colSongs, keyed by SongID, is kept
''' in step with dtImport. btnImport then builds dsImport from a snapshot of the archive songs plus
''' the related tables read through importXML, and hands it and intOptions to a new ProcessImport
''' held in frmImp. importXML is created in Import_Load and carries the archive path, extract folder
''' and format flag between these steps.
''' </summary>
Public Class ImportPMzip
    Dim mbProcessing As Boolean
    ''' <summary>
    ''' Holds the DataSet read from data\Songs.xml; only its first table, dtExport, is used.
    ''' </summary>
    Dim dsExport As DataSet
    Dim dtExport As DataTable
    ''' <summary>
    ''' Rebuilt by fillimportSongs for each archive; getxmlImportds later adds the song snapshot and
    ''' the related tables before it goes to ProcessImport.
    ''' </summary>
    Dim dsImport As DataSet
    Dim dtImport As DataTable
    Dim da As VistaDB.Provider.VistaDBDataAdapter
    Dim da2 As VistaDB.Provider.VistaDBDataAdapter
    ''' <summary>
    ''' Mirrors dtImport, keyed by SongID as a string, so one SongID can be in the import list only
    ''' once.
    ''' </summary>
    Dim colSongs As Microsoft.VisualBasic.Collection
    Dim moveSong As Song
    ''' <summary>
    ''' Default view of dtExport, bound to lbTitles. Nothing means no archive is loaded, and btnNext
    ''' and the sort buttons test for that.
    ''' </summary>
    Dim dv As DataView
    Dim importXML As xmlIO
    Dim intTime As Integer
    Dim dvImport As DataView
    Public pOverWrite As Boolean = False
    Dim mbCancel As Boolean = False
    ''' <summary>
    ''' Snapshot of every archive song, taken at load time and not changed by later moves; it
    ''' becomes the "Song" table of dsImport.
    ''' </summary>
    Dim dtallsongs As DataTable
    ''' <summary>
    ''' Overwrite mode: 0, 1 or 2, with the labels set in changeoptions. It is passed to
    ''' ProcessImport as intOverwrite.
    ''' </summary>
    Public intOptions As Integer = 0

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Extracts and loads the chosen archive, then moves to the selection panel. If no archive has
    ''' been chosen yet, it opens the file browser instead.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Dim frmWaiting As frmWait
        Dim boolFile As Boolean
        Dim tmpFileInfo As System.IO.FileInfo

        If importXML.backupZipFolder = "" Then
            Call browseforExport()
            Exit Sub
        End If

        ' The folder name only goes down to the second, so a second run within the same second
        ' reuses the same folder and any files already in it.
        frmWaiting = New frmWait
        'set temp folder name e.g. pm5import15_05_2010 10_50_19
        importXML.backupFolder = System.IO.Path.GetTempPath + "PM5Import" _
            & Format(Today, "dd_MM_yyyy") & " " & Replace(TimeString, ":", "_")
        ' Creating \data here means the data folder check in ValidImportFolder passes after any
        ' extraction. The Songs.xml check is what rejects a bad archive.
        My.Computer.FileSystem.CreateDirectory(importXML.backupFolder & "\data")
        My.Computer.FileSystem.CreateDirectory(importXML.backupFolder & "\Pics")

        frmWaiting.lblwait.Text = LanguageStrings.getLangString("Loading, please wait ...")
        frmWaiting.Show()
        ' Puts the wait form at a fixed offset from this form, then pumps messages so it paints
        ' before the slow extraction starts.
        frmWaiting.Left = Me.Left + 20 : frmWaiting.Top = Me.Top + 230
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Application.DoEvents()

        boolFile = False
        ' boolFile stays False only when the reported attributes are exactly zero. Any other value
        ' routes the archive through the temp copy below.
        tmpFileInfo = My.Computer.FileSystem.GetFileInfo(importXML.backupZipFolder)
        If tmpFileInfo.Attributes <> 0 Then
            boolFile = True
        End If
        If boolFile = True Then
            ' The archive is extracted from a copy at a fixed temp path, so any leftover copy from
            ' an earlier run is made writable and deleted first.
            Dim zipToOpen As String = System.IO.Path.GetTempPath + "PM5ImportTemp.pmz5"
            Try
                'delete old version of temp zip file
                If My.Computer.FileSystem.FileExists(zipToOpen) Then
                    tmpFileInfo = My.Computer.FileSystem.GetFileInfo(zipToOpen)
                    If (tmpFileInfo.Attributes And IO.FileAttributes.ReadOnly) <> 0 Then
                        tmpFileInfo.Attributes = tmpFileInfo.Attributes And Not IO.FileAttributes.ReadOnly
                    End If
                    My.Computer.FileSystem.DeleteFile(zipToOpen)
                End If

                My.Computer.FileSystem.CopyFile(importXML.backupZipFolder, zipToOpen)
                tmpFileInfo = My.Computer.FileSystem.GetFileInfo(zipToOpen)
                ' Clears the read-only flag the copy may have picked up from the source, so the
                ' delete after extraction can go ahead.
                If (tmpFileInfo.Attributes And IO.FileAttributes.ReadOnly) <> 0 Then
                    tmpFileInfo.Attributes = tmpFileInfo.Attributes And Not IO.FileAttributes.ReadOnly
                End If

                'This is the path to which the contents of the zip file will be extracted.
                Dim extractPath As String = importXML.backupFolder
                Application.DoEvents()
                zipFunctions.LoadArchive(zipToOpen, extractPath)
                'delete temp zip file
                If My.Computer.FileSystem.FileExists(zipToOpen) Then
                    My.Computer.FileSystem.DeleteFile(zipToOpen)
                End If
            Catch ex As Exception

            End Try
        Else
            'This is the path to which the contents of the zip file will be extracted.
            Dim extractPath As String = importXML.backupFolder
            'This is the zip file to extract.
            Dim zipToOpen As String = importXML.backupZipFolder
            zipFunctions.LoadArchive(zipToOpen, extractPath)

        End If

        ' A failed copy or extraction is swallowed by the empty Catch above; this Songs.xml check
        ' is what reports it to the user.
        If ValidImportFolder(importXML.backupFolder) = True Then

            ' lblImportFolder holds the last archive that loaded successfully. Choosing the same
            ' archive again skips reloading, so the current selections survive Back then Next.
            If lblImportFolder.Text <> importXML.backupZipFolder Then
                lblImportFolder.Text = ""
                ' dv is reset so the test below passes only if fillimportSongs really loaded this
                ' archive.
                dv = Nothing
                Application.DoEvents()

                Call fillimportSongs()

                If dv IsNot Nothing Then
                    lblImportFolder.Text = importXML.backupZipFolder 'store name of last successfully imported folder
                    dv.Sort = "DefaultTitle"

                    Call btnscolour(btnRecent, False)
                    Call btnscolour(btnTitle, True)
                End If

            End If

            ' With the same archive, dv is still set from the earlier load, so the second panel is
            ' shown again. After a failed load, the first panel stays visible.
            If dv IsNot Nothing Then
                Panel1.Visible = False
                Panel2.Visible = True
            End If

        End If

        Me.Cursor = Cursors.Default
        frmWaiting.Close()
    End Sub

    ''' <summary>
    ''' Loads Songs.xml from the extract folder into dtExport and binds both lists. It creates a
    ''' fresh dtImport and colSongs, so the previous selections are lost. On any error it leaves dv
    ''' as Nothing.
    ''' </summary>
    Sub fillimportSongs()

        Dim strMsg As String
        Try
            ' The import tables are cleared first; if that fails, nothing is loaded and dv stays
            ' Nothing.
            Call VistaDBConn.clearImportTables()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            strMsg = ex.Message
            gMsgResult = ShowMessageBox(strMsg, LanguageStrings.getLangMessage("Error"), "OK", "")
            Exit Sub
        End Try

        With importXML

            If .backupFolder = "" Then Exit Sub

            ' Songs - pm4 pm5

            If My.Computer.FileSystem.FileExists(.backupFolder & "\data\Songs.xml") Then
                .SongXMLfile = .backupFolder & "\data\Songs.xml"
            Else
                ShowMessageBox(LanguageStrings.getLangMessage("The song file to import is not in this folder.") & vbNewLine _
                        & LanguageStrings.getLangMessage("Cannot find ") & .backupFolder & "\data\Songs.xml", LanguageStrings.getLangMessage("Invalid backup folder"), "OK", "")
                Exit Sub
            End If

        End With

        'create data set and table
        dsImport = New DataSet

        ' dtImport gets the fixed columns from createSongCols, and each move routine writes to
        ' those columns by name.
        dtImport = New DataTable
        Call createSongCols(dtImport)
        dsImport.Tables.Add(dtImport)

        lbExport.DataSource = dtImport
        lbExport.DisplayMember = "DefaultTitle"
        lbExport.ValueMember = "SongID"

        colSongs = New Microsoft.VisualBasic.Collection

        Try
            'from songBackupfolder get songs
            'data set export
            dsExport = New DataSet
            ' Column types are taken from the XML itself, so any archive table whose columns
            ' differ from these names needs the checks below.
            dsExport.ReadXml(importXML.SongXMLfile, XmlReadMode.InferSchema)
            'export - songs
            dtExport = New DataTable
            dtExport = dsExport.Tables(0)

            'change dt column Names for sort
            If dtExport.Columns.Contains("SpareDate") Then
                ' An archive that has SpareDate in place of MaintDate has the column renamed, so
                ' the sort and the move routines find MaintDate.
                dtExport.Columns("SpareDate").ColumnName = "MaintDate"
            End If

            If Not dtExport.Columns.Contains("MaintDate") Then
                ' A column added here is DBNull in every existing row, so each move falls back to
                ' CreateDate for ModifyDate.
                dtExport.Columns.Add("MaintDate", GetType(Date))
            End If

            If Not dtExport.Columns.Contains("SongGUID") Then
                ' DefaultValue only affects rows added later. Existing rows hold DBNull, whose
                ' ToString is "", so each move gives such a song a new GUID.
                dtExport.Columns.Add("songGUID", GetType(String))
                dtExport.Columns("songGUID").DefaultValue = ""
            End If

            'set up dataview
            dv = New DataView
            'allow sort
            dv = dtExport.DefaultView
            ' dv is the table's own default view, so deleting through dv removes the row from
            ' dtExport, and a later Sort reorders lbTitles.
            lbTitles.DataSource = dv
            lbTitles.DisplayMember = "DefaultTitle"
            lbTitles.ValueMember = "SongID"

            dtallsongs = New DataTable

            ' The snapshot copies every row in dv's current order. Moves made later do not change
            ' it, so dsImport always carries the whole archive song list.
            dtallsongs = dv.ToTable

        Catch ex As Exception
            ' Setting dv to Nothing tells btnNext that the load failed, so it stays on the first
            ' panel.
            dv = Nothing
            Me.Cursor = Cursors.Default
            gMsgResult = ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try

    End Sub

    Private Sub ShowLabels()
        Me.lblExportList.Text = LanguageStrings.getLangTitleMsg("Songs to be imported")
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        MoveToExport()
    End Sub

    ''' <summary>
    ''' Copies each selected archive song into a Song object, then into dtImport and colSongs, and
    ''' finally deletes the copied rows from the archive view.
    ''' </summary>
    Private Sub MoveToExport()
        Dim drv As DataRowView
        Dim dr As DataRow
        Dim vi As Integer
        Dim colDelList As Microsoft.VisualBasic.Collection
        Dim lbr As ListBox


        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        Try
            lbr = lbTitles
            colDelList = New Microsoft.VisualBasic.Collection

            For Each drv In lbr.SelectedItems

                'create new song object and populate data
                moveSong = New Song
                ' SongID comes from whatever column lbTitles.ValueMember names, which
                ' fillimportSongs sets to SongID.
                moveSong.SongID = drv(lbr.ValueMember)

                Try
                    ' An empty or DBNull GUID gets a new one. The Catch also covers a row with no
                    ' songGUID column.
                    If drv("songGUID").ToString = "" Then
                        moveSong.songGUID = Guid.NewGuid.ToString
                    Else
                        moveSong.songGUID = drv("songGUID").ToString
                    End If

                Catch ex As Exception
                    moveSong.songGUID = Guid.NewGuid.ToString
                End Try

                ' The title is the list's display text, so it comes from DefaultTitle.
                moveSong.CurrentTitle = lbr.GetItemText(drv)

                Try
                    moveSong.Author = drv("Author").ToString

                Catch

                    moveSong.Author = ""
                End Try
                moveSong.FirstLine = drv("FirstLine").ToString
                moveSong.CreateDate = drv("CreateDate")
                If Not IsDBNull(drv("MaintDate")) Then
                    moveSong.ModifyDate = drv("MaintDate")
                Else
                    moveSong.ModifyDate = drv("CreateDate")
                End If

                'add to colsongs
                colSongs.Add(moveSong, CStr(moveSong.SongID))

                'add new row
                dr = dtImport.NewRow
                dr("DefaultTitle") = moveSong.CurrentTitle
                dr("SongID") = moveSong.SongID
                dr("songGUID") = moveSong.songGUID
                dr("Author") = moveSong.Author
                dr("FirstLine") = moveSong.FirstLine
                dr("CreateDate") = moveSong.CreateDate
                dr("MaintDate") = moveSong.ModifyDate

                dtImport.Rows.Add(dr)

                ' lbTitles is bound to dv, so the item's list index is also its index in dv.
                colDelList.Add(lbr.Items.IndexOf(drv))
            Next

            ' Deletes run from the last recorded index back to the first, so the deletes do not
            ' shift the rows still to go. For selected indices 2 and 5, row 5 goes first; deleting
            ' 2 first would move 5 down to 4.
            For vi = colDelList.Count To 1 Step -1
                dv.Delete(CInt(colDelList(vi).ToString))
            Next vi
            colDelList = Nothing

            lbr = Nothing
            lbExport.ClearSelected()

        Catch ex As Exception
            ' Songs already copied to the import list before the error leave the archive list too.
            If colDelList IsNot Nothing Then
                For vi = colDelList.Count To 1 Step -1
                    dv.Delete(CInt(colDelList(vi).ToString))
                Next vi
            End If
            Me.Cursor = Cursors.Default
            Dim strMsg As String = ex.Message
            gMsgResult = ShowMessageBox(strMsg, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try

        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Reverse of MoveToExport: puts the selected import-list songs back into dtExport as new rows
    ''' and removes them from colSongs and dtImport.
    ''' </summary>
    Private Sub MoveToImport()
        Dim drv As DataRowView
        Dim dr As DataRow
        Dim vi As Integer
        Dim colDelList As Microsoft.VisualBasic.Collection
        Dim lbr As ListBox

        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        Try
            'move the selected item from import to export
            'need to use dt and dataview as well
            lbr = lbExport
            colDelList = New Microsoft.VisualBasic.Collection

            For Each drv In lbr.SelectedItems

                'create new song object and populate data
                moveSong = New Song
                moveSong.SongID = drv(lbr.ValueMember)

                Try
                    If drv("songGUID").ToString = "" Then
                        moveSong.songGUID = Guid.NewGuid.ToString
                    Else
                        moveSong.songGUID = drv("songGUID").ToString
                    End If

                Catch ex As Exception
                    moveSong.songGUID = Guid.NewGuid.ToString
                End Try

                moveSong.CurrentTitle = lbr.GetItemText(drv)
                ' Here Author and MaintDate are read with no fallback; rows made by the move
                ' routines always have both set.
                moveSong.Author = drv("Author").ToString
                moveSong.FirstLine = drv("FirstLine").ToString
                moveSong.CreateDate = drv("CreateDate")
                moveSong.ModifyDate = drv("MaintDate")

                'remove from collection
                colSongs.Remove(CStr(moveSong.SongID))

                'add back to dv
                dr = dtExport.NewRow
                dr("DefaultTitle") = moveSong.CurrentTitle
                dr("SongID") = moveSong.SongID
                dr("songGUID") = moveSong.songGUID
                dr("Author") = moveSong.Author
                dr("FirstLine") = moveSong.FirstLine
                dr("CreateDate") = moveSong.CreateDate
                dr("MaintDate") = moveSong.ModifyDate

                dtExport.Rows.Add(dr)

                ' lbExport is bound straight to dtImport with no sort, so the list index equals
                ' the row's index in dtImport.Rows, which the removal below depends on.
                colDelList.Add(lbr.Items.IndexOf(drv))
            Next

            For vi = colDelList.Count To 1 Step -1
                ' As in MoveToExport, rows are removed from the highest index first, so the
                ' indices recorded earlier stay valid.
                dtImport.Rows.Remove(dtImport.Rows(CInt(colDelList(vi).ToString)))
            Next vi

            lbr = Nothing
            lbTitles.ClearSelected()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim strMsg As String = ex.Message
            gMsgResult = ShowMessageBox(strMsg, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMinus.Click

        MoveToImport()

    End Sub

    Private Sub btnAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAll.Click
        moveAlltoExport()
    End Sub
    ''' <summary>
    ''' Moves every import-list song back to the archive list. dtImport is emptied only after the
    ''' whole loop, so the loop never changes the collection it is walking.
    ''' </summary>
    Private Sub MoveAlltoImport()
        Dim drv As DataRowView
        Dim dr As DataRow

        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        Dim lbi As ListBox

        Try
            lbi = lbExport

            For Each drv In lbi.Items

                'create new song object and populate data
                moveSong = New Song
                moveSong.SongID = drv(lbi.ValueMember)

                Try
                    If drv("songGUID").ToString = "" Then
                        moveSong.songGUID = Guid.NewGuid.ToString
                    Else
                        moveSong.songGUID = drv("songGUID").ToString
                    End If

                Catch ex As Exception
                    moveSong.songGUID = Guid.NewGuid.ToString
                End Try

                moveSong.CurrentTitle = lbi.GetItemText(drv)
                moveSong.Author = drv("Author").ToString
                moveSong.FirstLine = drv("FirstLine").ToString
                moveSong.CreateDate = drv("CreateDate")
                ' A DBNull MaintDate falls back to CreateDate, so every row put back has a
                ' ModifyDate.
                If Not IsDBNull(drv("MaintDate")) Then
                    moveSong.ModifyDate = drv("MaintDate")
                Else
                    moveSong.ModifyDate = drv("CreateDate")
                End If


                'remove from song collection
                colSongs.Remove(CStr(moveSong.SongID))

                'add to exportsongs table ()
                dr = dtExport.NewRow
                dr("DefaultTitle") = moveSong.CurrentTitle
                dr("SongID") = moveSong.SongID
                dr("songGUID") = moveSong.songGUID

                dr("Author") = moveSong.Author
                dr("FirstLine") = moveSong.FirstLine
                dr("CreateDate") = moveSong.CreateDate
                dr("MaintDate") = moveSong.ModifyDate

                dtExport.Rows.Add(dr)

            Next

            ' Clear runs only after every row has been copied back. An exception in the loop skips
            ' it, and the import list stays as it was.
            dtImport.Clear()

            lbi = Nothing
            lbTitles.ClearSelected()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim strMsg As String = ex.Message
            gMsgResult = ShowMessageBox(strMsg, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try

        Me.Cursor = Cursors.Default
    End Sub
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        MoveAlltoImport()


    End Sub
    ''' <summary>
    ''' Moves every archive song to the import list. colMoved records the source rows, so a failure
    ''' can take the already-copied songs out of the archive list.
    ''' </summary>
    Private Sub moveAlltoExport()
        Dim drv As DataRowView
        Dim dr As DataRow

        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        Dim lbt As ListBox
        Dim colMoved As New Microsoft.VisualBasic.Collection

        Try
            lbt = lbTitles

            For Each drv In lbt.Items

                'create new song object and populate data
                moveSong = New Song
                moveSong.SongID = drv(lbt.ValueMember)

                Try
                    If drv("songGUID").ToString = "" Then
                        moveSong.songGUID = Guid.NewGuid.ToString
                    Else
                        moveSong.songGUID = drv("songGUID").ToString
                    End If

                Catch ex As Exception
                    moveSong.songGUID = Guid.NewGuid.ToString
                End Try

                moveSong.CurrentTitle = lbt.GetItemText(drv)

                Try
                    ' A missing Author column gives an empty author instead of ending the move.
                    moveSong.Author = drv("Author").ToString

                Catch
                    moveSong.Author = ""

                End Try
                moveSong.FirstLine = drv("FirstLine").ToString
                moveSong.CreateDate = drv("CreateDate")
                If Not IsDBNull(drv("MaintDate")) Then
                    moveSong.ModifyDate = drv("MaintDate")
                Else
                    moveSong.ModifyDate = drv("CreateDate")
                End If

                'add to song collection
                colSongs.Add(moveSong, CStr(moveSong.SongID))

                'add to import songs table
                dr = dtImport.NewRow
                dr("DefaultTitle") = moveSong.CurrentTitle
                dr("SongID") = moveSong.SongID
                dr("songGUID") = moveSong.songGUID
                dr("Author") = moveSong.Author
                dr("FirstLine") = moveSong.FirstLine
                dr("CreateDate") = moveSong.CreateDate
                dr("MaintDate") = moveSong.ModifyDate

                dtImport.Rows.Add(dr)
                ' The source row is kept, not its list index, so the rollback below can remove it
                ' by reference whatever the sort order.
                colMoved.Add(drv.Row)
            Next
            ' Clearing dtExport empties dv, and with it lbTitles, in one step.
            dtExport.Clear()
            lbt = Nothing
            lbExport.ClearSelected()

        Catch ex As Exception
            ' Songs already copied to the import list before the error leave the archive list too.
            For Each drMoved As DataRow In colMoved
                dtExport.Rows.Remove(drMoved)
            Next
            Me.Cursor = Cursors.Default
            Dim strMsg As String = ex.Message
            gMsgResult = ShowMessageBox(strMsg, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Needs at least one song in the import list. It builds the full import DataSet, sets up a
    ''' ProcessImport with it, and closes this form with DialogResult.OK. This form never shows
    ''' ProcessImport itself.
    ''' </summary>
    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Dim strMsg As String
        Dim frmWaiting As frmWait

        'import the songs
        If lbExport.Items.Count = 0 Then
            ShowMessageBox(LanguageStrings.getLangMessage("Select which songs you want to import"), LanguageStrings.getLangMessage("No selection"), "OK", "")
            Exit Sub
        Else
            frmWaiting = New frmWait
            frmWaiting.lblwait.Text = LanguageStrings.getLangString("Loading, please wait ...")
            frmWaiting.Show()
            frmWaiting.Left = Me.Left + 20 : frmWaiting.Top = Me.Top + 230
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Application.DoEvents()

            Try

                ' A failure while collecting the archive tables stops here, with the wait form
                ' closed, and frmImp is not replaced.
                Call getxmlImportds()

            Catch ex As Exception
                Me.Cursor = Cursors.Default
                frmWaiting.Close()
                strMsg = ex.Message
                ShowMessageBox(strMsg, LanguageStrings.getLangMessage("Error"), "OK", "")
                Exit Sub
            End Try

            Me.Cursor = Cursors.Default
            frmWaiting.Close()

            frmImp = New ProcessImport
            Try
                With frmImp
                    .dsI = dsImport
                    ' Tells ProcessImport which archive format was chosen, as set by
                    ' browseforExport from the file extension.
                    .fromvdb5 = importXML.boolPM5zip
                    .fromPMzip = True
                    .frmCaller = "PMzip"
                    .impLibrary = ""
                    .impXMLIO = importXML
                    .intOverwrite = intOptions

                    ' Closing with OK while frmImp holds the configured ProcessImport is what
                    ' passes the import on to the caller.
                    Me.DialogResult = DialogResult.OK
                    Close()

                End With
            Catch ex As Exception
                frmImp = Nothing
                ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Adds the all-songs snapshot and the archive's related tables to dsImport. Titles is always
    ''' added. Each later table is added only while importXML.SaveValid is still True and its file
    ''' exists in the data folder.
    ''' </summary>
    Private Sub getxmlImportds()
        'import song from dtallsongs

        dtallsongs.TableName = "Song"
        ' A DataTable can belong to only one DataSet, so dtallsongs must not already be in another
        ' DataSet when it is added here.
        dsImport.Tables.Add(dtallsongs)

        With importXML
            ' SaveValid is set to True before the tables are read, and each conditional step below
            ' checks it again before adding its table.
            .SaveValid = True
            '1 pm5 titles
            Dim dt As DataTable
            Dim dv As DataView
            dt = New DataTable
            dv = New DataView
            ' ToTable makes a detached copy, so the table can join dsImport without being taken
            ' out of the DataSet that importXML holds.
            dt = .XMLSongTitlesdt.DefaultView.ToTable

            dt.TableName = "Titles"
            dsImport.Tables.Add(dt)

            '2
            If .SaveValid = True AndAlso My.Computer.FileSystem.FileExists(.backupFolder & "\data\SongImages.xml") Then
                dt = New DataTable
                dv = New DataView
                dt = .XMLSongImagesdt.DefaultView.ToTable
                dt.TableName = "Images"
                dsImport.Tables.Add(dt)
            End If

            '3
            If .SaveValid = True AndAlso My.Computer.FileSystem.FileExists(.backupFolder & "\data\chordAnnotations.xml") Then
                dt = New DataTable
                dv = New DataView
                dt = .XMLSongAnnotsdt.DefaultView.ToTable
                dt.TableName = "ChordAnnots"
                dsImport.Tables.Add(dt)
            End If

            '4
            If .SaveValid = True AndAlso My.Computer.FileSystem.FileExists(.backupFolder & "\data\SongTopics.xml") Then
                dt = New DataTable
                dv = New DataView
                dt = .XMLSongTopicsdt.DefaultView.ToTable
                dt.TableName = "Topics"
                dsImport.Tables.Add(dt)
            End If

            '5
            If .SaveValid = True AndAlso My.Computer.FileSystem.FileExists(.backupFolder & "\data\SongAuthors.xml") Then
                dt = New DataTable
                dv = New DataView
                dt = .XMLSongAuthors.DefaultView.ToTable
                dt.TableName = "Authors"
                dsImport.Tables.Add(dt)
            End If

            '6
            If .SaveValid = True AndAlso My.Computer.FileSystem.FileExists(.backupFolder & "\data\BibleRefs.xml") Then
                dt = New DataTable
                dv = New DataView
                dt = .XMLSongBibleRefsdt.DefaultView.ToTable
                dt.TableName = "BibleRefs"
                dsImport.Tables.Add(dt)
            End If

            '7 song libraries
            If .SaveValid = True AndAlso My.Computer.FileSystem.FileExists(.backupFolder & "\data\SongLibs.xml") Then
                dt = New DataTable
                dv = New DataView
                dt = .XMLSongLibrariesdt.DefaultView.ToTable
                dt.TableName = "SongLibraries"
                dsImport.Tables.Add(dt)
            End If

        End With
    End Sub

    ''' <summary>
    ''' Copies sheet music and chord annotations through importXML, using pbImport for progress, and
    ''' then sets intTime to 110.
    ''' </summary>
    Private Sub importpics()
        Me.Cursor = Cursors.WaitCursor

        lblImportInfo.Text = "Importing sheet music ..." : Application.DoEvents()

        'import from licensed folder
        importXML.importSelPics(pbImport)

        importXML.importSelAnnots(pbImport)
        intTime = 110

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        browseforExport()
    End Sub
    ''' <summary>
    ''' Lets the user pick one archive file, stores its path in importXML and sets the format flag.
    ''' lblImportFolder is left as it is, so btnNext can tell that a different archive was picked.
    ''' </summary>
    Private Sub browseforExport()

        Dim openFileDlg As System.Windows.Forms.OpenFileDialog
        'select back up zip file
        openFileDlg = New System.Windows.Forms.OpenFileDialog

        openFileDlg.Title = "Browse for VeldaRa export."
        openFileDlg.AddExtension = True
        ' The filter accepts only the two archive extensions, and CheckFileExists makes the dialog
        ' reject a path that does not exist.
        openFileDlg.AutoUpgradeEnabled = True
        openFileDlg.CheckFileExists = True
        openFileDlg.CheckPathExists = True
        openFileDlg.RestoreDirectory = True
        openFileDlg.Filter = "VeldaRa export (*.pmz5;*.pmz4)|*.pmz5;*.pmz4"
        openFileDlg.Multiselect = False

        Dim result As DialogResult = openFileDlg.ShowDialog()

        If result = DialogResult.OK Then
            'result can be ok if nothing selected e.g. cancel clicked with file name still in file / name box
            If openFileDlg.FileName <> "" Then
                Try
                    'set dataview's folder and display
                    importXML.backupZipFolder = openFileDlg.FileName
                    ' The comparison ignores case, so a .pmz5 extension in any case sets
                    ' boolPM5zip. Anything else is treated as a pmz4 archive.
                    If String.Equals(My.Computer.FileSystem.GetFileInfo(importXML.backupZipFolder).Extension, ".pmz5", StringComparison.OrdinalIgnoreCase) Then
                        importXML.boolPM5zip = True
                    Else
                        importXML.boolPM5zip = False
                    End If

                    ' The chosen path is shown on the first panel. Extraction waits until Next is
                    ' clicked.
                    Me.lblBackupFolder.Text = importXML.backupZipFolder
                Catch ex As Exception
                    gMsgResult = ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")

                End Try
            End If
        End If
        openFileDlg = Nothing

    End Sub

    ''' <summary>
    ''' Returns True only when the folder has a data subfolder containing Songs.xml. Each failed
    ''' check shows its own message, except that an empty path returns False silently.
    ''' </summary>
    Private Function ValidImportFolder(ByVal strFolder As String) As Boolean
        'checks fully qualified song database files

        Dim strF1 As String

        ' No message for an empty path, since no archive has been extracted.
        If strFolder = "" Then
            ValidImportFolder = False
            Exit Function
        End If

        'check if the data is in backup zip data folder
        If My.Computer.FileSystem.DirectoryExists(strFolder & "/data") = False Then
            ShowMessageBox("Error extracting VeldaRa data.", "Invalid folder", "OK", "")
            ValidImportFolder = False
            Exit Function
        End If

        'check if the data is in data folder in selected backup folder
        strF1 = strFolder & "/data/Songs.xml"

        If My.Computer.FileSystem.FileExists(strF1) = False Then
            ShowMessageBox("This is not a valid VeldaRa file.", "Invalid VeldaRa file", "OK", "")
            ValidImportFolder = False
            Exit Function
        End If
        ValidImportFolder = True
    End Function

    ''' <summary>
    ''' Goes back to the file panel but keeps both lists loaded; Next with the same archive returns
    ''' to them without reloading.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Panel2.Visible = False
        Panel1.Visible = True
    End Sub

    Private Sub Import_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Call generalhelp()
        hlpevent.Handled = True
    End Sub

    ''' <summary>
    ''' Sets theme colours and captions, starts on the file panel, and creates importXML. The empty
    ''' backupZipFolder makes the first Next open the browser.
    ''' </summary>
    Private Sub Import_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = CurrentUser.mainBackColour
        Call settoolstrip(tsMain)
        Call settablelayout(TableLayoutPanel1, 1)
        Call settablelayout(TableLayoutPanel2, 1)

        tslDesc.Text = "Export"
        Me.Text = "Import Songs"
        Panel1.Visible = True
        lblBrowse.Text = "VeldaRa zip file (.pmz4, .pmz5):"
        Panel2.Visible = False
        importXML = New xmlIO
        importXML.backupZipFolder = ""
        ShowLabels()
        colSongs = New Microsoft.VisualBasic.Collection
        Me.lblOptions.Text = "Do not overwrite"
        ' Matches the label set here to the default mode 0, the same mapping changeoptions uses.
        intOptions = 0
    End Sub

    ''' <summary>
    ''' Shows the author and first line of the selected archive song. With more than one selected,
    ''' SelectedItem is the one at SelectedIndex. A missing column leaves the label as it was.
    ''' </summary>
    Private Sub lbTitles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbTitles.SelectedIndexChanged
        Dim drv As DataRowView
        Dim strImpInfo As String

        If lbTitles.SelectedIndex < 0 Then
            lblImportInfo.Text = ""
            Exit Sub
        End If

        drv = lbTitles.SelectedItem
        Try
            strImpInfo = "Author: " & drv("Author").ToString & vbNewLine _
                & "First line: " & drv("FirstLine").ToString

            lblImportInfo.Text = strImpInfo
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Adds the seven typed columns that the move routines write by name. They must match the names
    ''' used there, including the casing of songGUID.
    ''' </summary>
    Private Sub createSongCols(ByVal dt As DataTable)

        Dim cSongID As New DataColumn("SongID", GetType(Int32))
        dt.Columns.Add(cSongID)

        Dim csongGUID As New DataColumn("songGUID", GetType(String))
        dt.Columns.Add(csongGUID)

        Dim cCreateDate As New DataColumn("CreateDate", GetType(DateTime))
        dt.Columns.Add(cCreateDate)

        Dim cMaintDate As New DataColumn("MaintDate", GetType(DateTime))
        dt.Columns.Add(cMaintDate)

        Dim cDefaultTitle As New DataColumn("DefaultTitle", GetType(String))
        dt.Columns.Add(cDefaultTitle)

        Dim cAuthor As New DataColumn("Author", GetType(String))
        dt.Columns.Add(cAuthor)

        Dim cFirstLine As New DataColumn("FirstLine", GetType(String))
        dt.Columns.Add(cFirstLine)

    End Sub

    ''' <summary>
    ''' Sorts the archive list newest first, with ties broken by title. A ForeColor equal to
    ''' CurrentUser.controlForeColour marks this sort as active already, so the method returns.
    ''' </summary>
    Private Sub btnRecent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRecent.Click
        'call out to sort module
        If dv Is Nothing Then Exit Sub
        Try


            If btnRecent.ForeColor = CurrentUser.controlForeColour Then Exit Sub

            btnscolour(btnRecent, True)
            btnscolour(btnTitle, False)

            ' CreateDate sorts by the column type inferred from the XML, and dv keeps this order
            ' until the title button is clicked.
            dv.Sort = "CreateDate desc, DefaultTitle"

        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Switches the archive list back to title order, the same order btnNext sets after a load.
    ''' </summary>
    Private Sub btnTitle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTitle.Click
        'call out to sort module
        If dv Is Nothing Then Exit Sub
        Try


            ' Same active-sort marker as btnRecent: when the ForeColor already matches, the sort
            ' is not changed.
            If btnTitle.ForeColor = CurrentUser.controlForeColour Then Exit Sub

            btnscolour(btnRecent, False)
            btnscolour(btnTitle, True)

            dv.Sort = "DefaultTitle"

        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Closes Management and opens the home form before closing this form.
    ''' </summary>
    Private Sub tsbStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbStart.Click

        Management.Close()
        frmHome.Show()
        Me.Close()

    End Sub

    Private Sub tsbManagement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbManagement.Click
        Management.Show()
        Me.Close()
    End Sub

    Private Sub tsbReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbReturn.Click
        Management.Show()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets the options label from intOptions. Values other than 0, 1 and 2 leave the label
    ''' unchanged.
    ''' </summary>
    Sub changeoptions()

        Select Case intOptions
            Case 0
                lblOptions.Text = "Do not overwrite"
            Case 1
                lblOptions.Text = "Overwrite if newer"
            Case 2
                lblOptions.Text = "Always overwrite"
            Case Else

        End Select
    End Sub
    ''' <summary>
    ''' Opens the overwrite options dialog modally, with this form as its Owner. The Using block
    ''' disposes the dialog once it closes.
    ''' </summary>
    Private Sub btnOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOptions.Click
        'change options

        Using frmOpt As New overwriteOptions
            frmOpt.TopMost = True
            frmOpt.Owner = Me

            frmOpt.ShowDialog()
        End Using

    End Sub


End Class
