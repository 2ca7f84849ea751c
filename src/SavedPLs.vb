' Playlists are read from the database into a DataSet, newest first, and bound to a list box that
' shows each name with its creation date and holds its PLID as the value. loadsettings styles the
' toolstrip and fills the list, and it must run before the handlers have anything to act on.
' Opening a playlist replaces the shared curPlaylist and then calls AllSongs.openPL. Preview shows
' the playlist in a ViewPlaylist dialog, delete removes its row and refills the list, and export
' configures an ExportPLsongs dialog with a temp working folder and a destination archive path.
Imports System.Data.Common
Imports VistaDB
Imports VistaDB.Provider

''' <summary>
''' Lists saved playlists newest first and lets the user open, preview, delete or export the
''' selected one.
''' </summary>
Public Class SavedPLs
    ''' <summary>
    ''' Rebuilt on every fill. The handlers read Tables(0).Rows at lbPL.SelectedIndex, which relies
    ''' on the list box being bound to this same table in the same order.
    ''' </summary>
    Dim dsPL As DataSet
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub fillPLs()
        dsPL = New DataSet
        ' The connection is opened non-exclusive and read-only because the listing only reads
        ' rows.
        Using conn = New VistaDBConnection(dbConnections.curConString & ";open mode=nonexclusivereadonly")
            Try
                conn.Open()
                ' The Playlistname column is only display text: the name, two spaces, then
                ' CreateDate converted to nvarchar(30). The bare PLName is selected separately so
                ' that open and preview can use the plain name.
                Dim x = New VistaDBDataAdapter("Select PLID, PLName, CreateDate, PLName + '  ' + CONVERT(nvarchar(30), CreateDate) AS Playlistname from Playlists order by CreateDate Desc", conn)
                x.Fill(dsPL)
                conn.Close()
            Catch ex As Exception
                ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
                ' When the query fails, the binding below is skipped and the list box keeps
                ' whatever it was bound to before.
                Exit Sub
            End Try
            With lbPL
                .DataSource = dsPL.Tables(0)
                .DisplayMember = "Playlistname"
                .ValueMember = "PLID"
            End With
        End Using
    End Sub

    Public Sub loadsettings()
        settoolstrip(tsPL)
        fillPLs()
    End Sub

    Private Sub openpl()
        If lbPL.SelectedIndex >= 0 Then
            ' FromDB marks the new current playlist as loaded from the database. Delete checks
            ' this flag to tell whether the row it removes is the one now loaded.
            curPlaylist = New Playlist
            With curPlaylist
                .PlaylistName = dsPL.Tables(0).Rows(lbPL.SelectedIndex).Item("PLName").ToString()
                .PLID = CInt(lbPL.SelectedValue)
                .FromDB = True
            End With
            AllSongs.openPL()
        End If
    End Sub

    Private Sub tsbOpenSelPL_Click(sender As Object, e As EventArgs) Handles tsbOpenSelPL.Click
        openpl()
    End Sub

    Private Sub lbPL_DoubleClick(sender As Object, e As EventArgs) Handles lbPL.DoubleClick
        openpl()
    End Sub

    Private Sub tsbPreviewPL_Click(sender As Object, e As EventArgs) Handles tsbPreviewPL.Click
        If lbPL.SelectedIndex >= 0 Then
            ' Any error while building or showing the preview is ignored, and nothing is reported
            ' to the user.
            Try
                With New Playlist
                    .PlaylistName = dsPL.Tables(0).Rows(lbPL.SelectedIndex).Item("PLName").ToString()
                    .PLID = CInt(lbPL.SelectedValue)
                    Dim y = New ViewPlaylist(.PLID)
                    y.lblPLname.Text = .PlaylistName
                    y.ShowDialog()
                End With
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub tsbDeleteSelPL_Click(sender As Object, e As EventArgs) Handles tsbDeleteSelPL.Click
        Dim delIfPlaying As Boolean = False
        Dim retval As Integer = 0
        If lbPL.SelectedIndex >= 0 Then
            If ShowMessageBox("Are you sure you want to delete this Playlist?", "Confirm delete", "Yes", "No") = DialogResult.OK Then
                ' The selected playlist counts as the loaded one only if the current playlist came
                ' from the database and has the same PLID.
                If curPlaylist IsNot Nothing AndAlso curPlaylist.FromDB AndAlso curPlaylist.PLID = lbPL.SelectedValue Then
                    delIfPlaying = True
                End If
                Using conn = New VistaDBConnection(dbConnections.curConString)
                    Dim comm = New VistaDBCommand
                    Try
                        conn.Open()
                        comm.Connection = conn
                        comm.CommandType = CommandType.Text
                        comm.CommandText = "delete from playlists where PLID = @PLID"
                        comm.Parameters.AddWithValue("@PLID", lbPL.SelectedValue)
                        comm.CommandType = CommandType.Text
                        ' retval is the number of rows deleted. If it is zero, no message is shown
                        ' and the list is not refilled.
                        retval = comm.ExecuteNonQuery
                        If retval > 0 Then
                            If delIfPlaying Then
                                gMsgResult = ShowMessageBox(getLangPLMsg("The playlist has been deleted - the songs are still displayed as the current playlist."), "Information", "OK", "")
                                ' Clearing FromDB detaches the songs still on screen from the
                                ' removed row. AllSongs is also flagged as changed and its
                                ' playlist label is blanked.
                                curPlaylist.FromDB = False
                                AllSongs.mbchangePlaylist = True
                                AllSongs.lblPL.Text = ""
                            End If
                        End If
                    Catch ex As Exception
                        gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
                    End Try
                End Using
                ' The list is refilled after the Using block, so the delete connection is already
                ' disposed before fillPLs opens its own.
                If retval > 0 Then fillPLs()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Exports the selected playlist's songs to a .pmz5 file in a chosen folder, set up as Export
    ''' sets up its own: a working folder under the temp path, the archive named after the date
    ''' and time.
    ''' </summary>
    Private Sub tsbExportPL_Click(sender As Object, e As EventArgs) Handles tsbExportPL.Click
        If lbPL.SelectedIndex < 0 Then Exit Sub
        Dim fD As New FolderBrowserDialog
        fD.Description = "Destination Folder"
        If fD.ShowDialog = DialogResult.OK Then
            ' The name is "PMzip_Export" followed by the date as dd_MM_yyyy, a space, and the
            ' current time with colons replaced by underscores. As a result, exports made in
            ' different seconds get different names.
            Dim strName As String = "PMzip_Export" & Format(Date.Today, "dd_MM_yyyy") & " " & Replace(TimeString, ":", "_")
            Using frmExport As New ExportPLsongs
                frmExport.PLID = CInt(lbPL.SelectedValue)
                frmExport.backupXML = New xmlIO
                With frmExport.backupXML
                    .backupFolder = IO.Path.GetTempPath & strName
                    ' A leftover working folder with the same name is deleted with all its
                    ' contents, so the export starts from an empty folder.
                    If My.Computer.FileSystem.DirectoryExists(.backupFolder) Then
                        My.Computer.FileSystem.DeleteDirectory(.backupFolder, FileIO.DeleteDirectoryOption.DeleteAllContents)
                    End If
                    .backupZipFolder = fD.SelectedPath & "\" & strName & ".pmz5"
                    ' The archive path is also stored in the shared zipFunctions.curZipFile before
                    ' the dialog opens.
                    zipFunctions.curZipFile = .backupZipFolder
                End With
                frmExport.ShowDialog()
            End Using
        End If
    End Sub
End Class
