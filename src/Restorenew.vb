' A form that restores the music library from a backup folder by replacing the current database
' file and then copying the backup's sheet music pictures. The restore button runs the whole
' sequence in order: it clears the connection pools, asks for confirmation, has the user pick a
' folder that holds the database file, and saves a timestamped copy of the current database. It
' then overwrites the live database, reloads the cached songs and libraries, refreshes the user
' IDs and copies the Pics folder with a progress bar. The toolstrip buttons close this form and
' show another one.
Imports System.IO

Public Class Restorenew
    Dim mbInc As Boolean
    Dim pstr As String
    Dim mbUndo As Boolean = False
    Dim lngFolderSize As Long
    Dim objFolder As DirectoryInfo
    Private Sub btnBackup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBackup.Click
        Dim strbackup As String = dbConnections.curDataPath & "\backups"

        Dim myFB As New System.Windows.Forms.FolderBrowserDialog
        ' pstr starts as the picture folder, but the folder dialog replaces it before it is used;
        ' cancelling the dialog exits.
        pstr = picFolder
        Try
            ' The connection is never opened. It only gives a place where clearing the pools can
            ' fail. If it fails, the user is told to disconnect everyone and nothing is changed.
            Using conTmp As New VistaDB.Provider.VistaDBConnection(dbConnections.curConString)
                VistaDB.Provider.VistaDBConnection.ClearAllPools()
                conTmp.Close()
            End Using

        Catch ex As Exception
            ShowMessageBox(ex.Message & vbCrLf & "All users must be disconnected from the database first." & vbCrLf & "If necessary, close down VeldaRa then restart.", "Warning", "OK", "")
            Exit Sub
        End Try
        ' From the comparisons in this method, ShowMessageBox returns OK for its first button
        ' ("Yes") and Cancel for its second ("No").
        If ShowMessageBox("Are you sure you want to perform a restore?" & vbCrLf & "WARNING: This will overwrite all songs and playlists currently in VeldaRa" & vbCrLf & "To keep your existing songs and import new ones, press No and use Import Songs.", "Confirm Restore", "Yes", "No") = Windows.Forms.DialogResult.OK Then
            Try
                With myFB
                    .Description = "Browse for backup folder"
                    .ShowNewFolderButton = False

                    If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                        pstr = .SelectedPath

                    Else
                        Exit Sub
                    End If
                    If pstr = dbConnections.curDataPath Then
                        ShowMessageBox("This is the current location for VeldaRa data!", "Cannot restore to self", "OK", "")
                        Exit Sub
                    End If
                    ' ValidFolder shows its own message, so an invalid folder just exits here.
                    If ValidFolder(pstr) = False Then Exit Sub
                End With
            Catch ex As Exception
                ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
                Exit Sub
            End Try
            If ShowMessageBox("Are you sure you want to continue? This will over-write your existing songs including all saved playlists.", "Confirm restore", "Yes", "No") = Windows.Forms.DialogResult.OK Then
                Try
                    lblStatus.Text = "Backing up current database"
                    If My.Computer.FileSystem.DirectoryExists(strbackup) = False Then
                        My.Computer.FileSystem.CreateDirectory(strbackup)
                    End If
                    ' Each part of the name has its own format: Format gives the date as
                    ' day_month_year, and the colons in TimeString become underscores, so a time
                    ' of 10:15:30 becomes "10_15_30".
                    Dim BackupPath As String = strbackup & "\PM5Backup" & Format(Date.Today, "dd_MM_yyyy") & " " & Replace(TimeString, ":", "_")
                    ' A failed copy raises an exception, which is handled below.
                    My.Computer.FileSystem.CopyFile(dbConnections.curDBase, BackupPath & "\PM5jubaldb.vdb5")
                Catch ex As Exception
                    setStatusStrip()
                    ' "No" returns Cancel and stops the restore. "Yes" goes on to overwrite the
                    ' database without a backup.
                    If ShowMessageBox(ex.Message & vbCrLf & "Unable to backup the current database first," & vbCrLf & "Do you want to continue with the restore?", "Warning", "Yes", "No") = Windows.Forms.DialogResult.Cancel Then
                        Exit Sub
                    End If
                End Try
                lblStatus.Text = "Copying files ..."
                Me.Cursor = Cursors.WaitCursor
                ' The restore button and the toolstrip are disabled so the restore cannot be
                ' started twice or left halfway. DoEvents lets the status text and cursor repaint
                ' before the long copy.
                btnBackup.Enabled = False
                tsMain.Enabled = False
                Application.DoEvents()
                Try
                    My.Computer.FileSystem.CopyFile(pstr & "\PM5jubaldb.vdb5", dbConnections.curDBase, True)
                    ' The cached song collections and the libraries come from the database that
                    ' was just replaced, so they are cleared and loaded again.
                    curSongs = New Collection
                    curStatsSongs = New Collection
                    setLibraries()

                    ' If CreateColumns succeeds for the current user's GUID, the user IDs are
                    ' taken from dbConnections; otherwise both are set to 0.
                    If dbConnections.CreateColumns(CurrentUser.userGUID) Then
                        CurrentUser.userID = dbConnections.userID
                        CurrentUser.UserPartID = dbConnections.userPartID
                    Else
                        CurrentUser.userID = 0
                        CurrentUser.UserPartID = 0
                    End If
                Catch ex As Exception
                    ' When the copy fails, the controls are enabled again and the form stays open;
                    ' any backup copy made earlier is kept.
                    Me.Cursor = Cursors.Default
                    btnBackup.Enabled = True
                    tsMain.Enabled = True
                    gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
                    setStatusStrip()
                    Exit Sub
                End Try
                Me.Cursor = Cursors.WaitCursor
                lblwait.Visible = True
                tspbar.Visible = True
                lblStatus.Text = "Copying sheet music ..."
                btnBackup.Enabled = False

                Application.DoEvents()
                Try
                    ' An error while copying the pictures is shown to the user but does not stop
                    ' the restore of the database. A backup of a library without pictures has no
                    ' Pics folder.
                    If My.Computer.FileSystem.DirectoryExists(pstr & "\Pics") Then
                        ' tspbar is passed so the picture copy can show its progress on it.
                        Call CopyButtonClicked(sender, e, pstr & "\Pics", picFolder, tspbar)
                    End If
                Catch ex As Exception
                    ShowMessageBox(ex.Message & vbCrLf & "The sheet music could not be restored.", "Warning", "OK", "")
                End Try
                Me.Cursor = Cursors.Default
                lblwait.Visible = False
                tspbar.Visible = False
                setStatusStrip()
                ShowMessageBox("Restore finished", "Finished", "OK", "")
                ' The form only closes after a restore that reached this point.
                Me.Close()
            End If
        End If
    End Sub
    Private Function ValidFolder(ByVal strFolder As String) As Boolean
        ' Only the folder itself is checked for the database file; subfolders are not searched.
        If My.Computer.FileSystem.FileExists(strFolder & "\PM5jubaldb.vdb5") = False Then
            ShowMessageBox(getLangMessage("This folder does not contain a VeldaRa 5 database.") & vbCrLf & getLangMessage("This is not a valid backup folder."), getLangMessage("Invalid backup folder"), "OK", "")
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub Backupnew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = CurrentUser.mainBackColour
        settoolstrip(tsMain)
        settablelayout(TableLayoutPanel1, 1)
        btnBackup.Enabled = True
        setStatusStrip()
        tslDesc.Text = "Restore"
    End Sub
    Private Sub setStatusStrip()
        ' This is also called after errors and at the end, so that the status label goes back from
        ' progress text to the data path.
        lblStatus.Text = getLangMessage("Current data path: ") & dbConnections.curDataPath
    End Sub
    'TOOLSTRIP CODE
    Private Sub tsbStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbStart.Click
        ' Start closes the Management form as well, while Management and Return both show it
        ' again.
        Management.Close()
        frmHome.Show()
        Me.Close()
    End Sub

    Private Sub tsbManagement_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbManagement.Click
        Management.Show()
        Me.Close()
    End Sub

    Private Sub tsbReturn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbReturn.Click
        Management.Show()
        Me.Close()
    End Sub

End Class
