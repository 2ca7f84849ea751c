' Backs up the current database file and the sheet music image files into a new time-stamped
' folder under a folder the user picks. When the form is shown, the database size, the image total
' and the Annotations files are summed into lngFolderSize. The backup click checks that total
' against the chosen drive's free space before copying. Copying runs in order: the database, then
' each image listed in pimagesclass, then the Annotations directory. A missing or failed image is
' only noted in a message, but any other failure in the image stage deletes the whole backup
' folder.
Imports System.IO

Public Class Backupnew
    Dim mbInc As Boolean
    Dim pstr As String

    Dim mbUndo As Boolean = False

    Private Sub btnBackup_Click(sender As Object, e As EventArgs) Handles btnBackup.Click
        'Launch folderbrowser
        Dim folderToCopy As FolderBrowserDialog
        folderToCopy = New FolderBrowserDialog
        pstr = CType(picFolder, String)

        With folderToCopy
            .Description = getLangMessage("Browse for folder")
            .ShowNewFolderButton = True

            If .ShowDialog = DialogResult.OK Then

                'Check if there is enough space on drive selected for backup
                'If not - exit
                Try
                    Dim drives() As System.IO.DriveInfo
                    drives = System.IO.DriveInfo.GetDrives()

                    pstr = .SelectedPath
                    Dim drive As IO.DriveInfo
                    For Each drive In drives
                        ' Matches the drive whose root name starts the selected path, so
                        ' "D:\Backups" is checked against drive "D:\". lngFolderSize holds
                        ' whatever getPropertiesNew managed to sum, and is 0 if it summed nothing.
                        If Mid(pstr, 1, drive.Name.Length) = drive.Name Then
                            If drive.AvailableFreeSpace < lngFolderSize Then
                                ShowMessageBox(getLangMessage("There is insufficient available space on this drive for a backup"), "Information", "OK", "")
                                Exit Sub
                            End If
                        End If
                    Next
                Catch ex As Exception
                    gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
                    Exit Sub

                End Try

                lblStatus.Text = getLangMessage("Copying database ...")
                ' The date becomes dd_MM_yyyy and the time's colons become underscores, because
                ' colons cannot appear in a Windows folder name. Including the seconds keeps
                ' repeated backups in separate folders.
                pstr = pstr & "\VeldaRa_5_Backup" & Format(Date.Today, "dd_MM_yyyy") & " " & Replace(TimeString, ":", "_")
                Try

                    My.Computer.FileSystem.CopyFile(dbConnections.curDBase, pstr & "\PM5jubaldb.vdb5")

                Catch ex As Exception
                    setStatusStrip()
                    gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
                    Exit Sub
                End Try
                lblStatus.Text = getLangMessage("Copying sheet music ...")
                Me.Cursor = Cursors.WaitCursor
                lblwait.Visible = True
                tspbar.Visible = True

                btnBackup.Enabled = False
                tsMain.Enabled = False
                ' Lets the form repaint the status label, wait label and progress bar before the
                ' long copy loop starts.
                Application.DoEvents()
                Dim blnCompleted As Boolean
                blnCompleted = False
                Dim strErrMsg As String
                strErrMsg = ""
                With pimagesclass


                    Try
                        Dim i As Integer


                        tspbar.Value = 0

                        ' allImages is indexed from 1 up to its Count. Each entry is a path
                        ' relative to picFolder.
                        For i = 1 To (.allImages.Count)

                            Dim startPos As Integer
                            ' The text before the first backslash is treated as a subfolder name.
                            ' For example, "Hymns\page1.jpg" gives "Hymns", which is then created
                            ' under "\Pics" in the backup folder.
                            startPos = InStr(.allImages(i).ToString(), "\")
                            If startPos > 0 Then ' have a subdirectory, so maybe need to create a subdirectory for the copy
                                Dim subDirectoryName As String
                                subDirectoryName = Mid(.allImages(i).ToString(), 1, startPos - 1)
                                If Not My.Computer.FileSystem.DirectoryExists(pstr & "\Pics\" & subDirectoryName) Then
                                    My.Computer.FileSystem.CreateDirectory(pstr & "\Pics\" & subDirectoryName)
                                End If
                            End If ' in a subdirectory

                            Try
                                ' A missing file or a failed copy is appended to strErrMsg and the
                                ' loop goes on, so one bad image does not stop the backup.
                                If My.Computer.FileSystem.FileExists(picFolder & "\" & .allImages(i).ToString()) Then
                                    My.Computer.FileSystem.CopyFile(picFolder & "\" & .allImages(i).ToString(), pstr & "\Pics\" & .allImages(i).ToString(), True)
                                Else
                                    strErrMsg = strErrMsg + "Cannot find file: " & picFolder & "\" & .allImages(i).ToString() & vbCrLf
                                End If
                            Catch ex As Exception
                                strErrMsg = strErrMsg & "Error copying: " & picFolder & "\" & .allImages(i).ToString() & vbCrLf
                            End Try
                            ' The percentage uses totNumber rather than allImages.Count. For
                            ' example, image 3 of a totNumber of 12 gives 3/12*100 = 25.
                            tspbar.Value = Convert.ToInt32(i / (.totNumber) * 100)
                            Application.DoEvents()
                        Next

                        ' At this stage, check whether the Annotations directory itself exists in the picfolder
                        ' if it does, need to create it the copyto folder and copy all PDF files in there.
                        ' We should not need to check each file name in that directory vs entries in the database.
                        ' Quite simply, all we need to copy are all files in the Annotations directory and save them
                        ' to the new Annotations directory in the copy folder
                        lblStatus.Text = "Annotations ..."
                        If My.Computer.FileSystem.DirectoryExists(picFolder & "\Annotations") Then
                            ' Copies the whole Annotations tree as it stands, without checking its
                            ' files against the database.
                            My.Computer.FileSystem.CopyDirectory(picFolder & "\Annotations", pstr & "\Pics\Annotations")
                        End If

                        blnCompleted = True


                    Catch ex As Exception
                        blnCompleted = False
                        ' Any failure that escapes the per-file handlers removes the entire backup
                        ' folder, including the database copy already made. It also replaces
                        ' strErrMsg, so earlier per-file messages are lost.
                        My.Computer.FileSystem.DeleteDirectory(pstr, FileIO.DeleteDirectoryOption.DeleteAllContents)
                        strErrMsg = ex.Message
                    End Try
                End With
                Me.Cursor = Cursors.Default
                lblwait.Visible = False

                tspbar.Visible = False

                setStatusStrip()
                tsMain.Enabled = True

                ' A completed backup still lists any files that could not be found or copied.
                If blnCompleted Then
                    If strErrMsg <> "" Then
                        showMessageBox(getLangMessage("Backup completed") & vbCrLf & strErrMsg, getLangMessage("Backup completed"), "OK", "")
                    Else
                        showMessageBox(getLangMessage("Backup completed"), getLangMessage("Backup completed"), "OK", "")
                    End If
                Else
                    showMessageBox("Backup has been cancelled" & vbCrLf & strErrMsg, "Backup cancelled", "OK", "")

                End If

                ' The form closes after both success and cancellation.
                Close()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Fills pimagesclass, which the backup click later reads, and sets lngFolderSize to the
    ''' database file length plus the images' totSize plus the files directly inside Annotations.
    ''' Subfolders of Annotations are not counted.
    ''' </summary>
    Private Sub getPropertiesNew()
        ' try our own method of calculating file size

        Try
            ' An exception anywhere in this block is swallowed. lngFolderSize then keeps whatever
            ' was added before the failure, so without an Annotations folder it holds only the
            ' database and image sizes.
            pimagesclass = getAllImages()
            With My.Computer.FileSystem

                Dim strPath As String
                strPath = dbConnections.curDataPath

                Dim PM5file As FileInfo
                PM5file = .GetFileInfo(strPath & "\PM5jubaldb.vdb5")
                Dim pm5hold As String
                pm5hold = PM5file.FullName

                lngFolderSize = PM5file.Length + pimagesclass.totSize

                Dim strPicspath As DirectoryInfo ' to take account of Annotations directory

                strPicspath = .GetDirectoryInfo(picFolder & "\Annotations")
                Dim fi As IO.FileInfo() = strPicspath.GetFiles()
                For Each FileI In fi
                    lngFolderSize += FileI.Length
                Next

            End With

        Catch ex As Exception
            '' DO NOTHING
        End Try

        ' Bytes are divided by 1,000,000, so 2,500,000 bytes shows as "2.50Mb".
        lblSpace.Text = getLangMessage("Space required for backup = ") & Format(lngFolderSize / 1000000, "0.00") & "Mb"
   

    End Sub

    ''' <summary>
    ''' Adds the sizes of every file in the folder and all its subfolders onto lngFolderSize. It
    ''' does not reset the total first, so a caller wanting a fresh figure must zero lngFolderSize
    ''' before calling.
    ''' </summary>
    Private Sub GetTotalFileSize(ByVal folder As DirectoryInfo)
        ' Get total size of files in folder.
        Dim fi As IO.FileInfo
        For Each fi In folder.GetFiles()
            lngFolderSize += fi.Length
        Next

        ' Recurse through subfolders.
        Dim fld2 As DirectoryInfo
        For Each fld2 In folder.GetDirectories()
            GetTotalFileSize(fld2)
        Next fld2

    End Sub
    Dim objFolder As DirectoryInfo
    ''' <summary>
    ''' Running total in bytes. It is written by getPropertiesNew and GetTotalFileSize, and compared
    ''' with the drive's free space in btnBackup_Click.
    ''' </summary>
    Dim lngFolderSize As Long

    ''' <summary>
    ''' Set during Shown by getPropertiesNew, then used by the backup click for the image list and
    ''' the progress count.
    ''' </summary>
    Dim pimagesclass As BackupImagesClass

    Private Sub Backupnew_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.BackColor = CurrentUser.mainBackColour

        settoolstrip(tsMain)
        settablelayout(TableLayoutPanel1, 1)
        tslDesc.Text = "Backup"
        ' This message stays up until Shown has finished calculating the size and replaces it with
        ' the data path.
        lblStatus.Text = getLangMessage("Retrieving space required ...")

    End Sub

    Private Sub setStatusStrip()
        Me.lblStatus.Text = getLangMessage("Current data path: ") & dbConnections.curDataPath


    End Sub

    ''' <summary>
    ''' Runs once the form is visible. DoEvents paints the form before the slow size calculation.
    ''' The backup button and toolbar are enabled only after that calculation returns.
    ''' </summary>
    Private Sub Backupnew_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor

        Try
            getPropertiesNew()
        Catch ex As Exception

        End Try

        Me.Cursor = Cursors.Default
        setStatusStrip()

        btnBackup.Enabled = True
        tsMain.Enabled = True

    End Sub

    Private Sub tsbStart_Click(sender As Object, e As EventArgs) Handles tsbStart.Click
        ' Start closes the Management form as well before showing the home form. The other two
        ' buttons show Management again instead.
        Management.Close()
        frmHome.Show()
        Me.Close()
    End Sub

    Private Sub tsbManagement_Click(sender As Object, e As EventArgs) Handles tsbManagement.Click
        Management.Show()
        Me.Close()
    End Sub

    Private Sub tsbReturn_Click(sender As Object, e As EventArgs) Handles tsbReturn.Click
        Management.Show()
        Me.Close()
    End Sub

End Class
