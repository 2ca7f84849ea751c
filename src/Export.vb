' A Windows Forms dialog where the user picks songs from the database and exports them to a single
' .pmz5 file. On load, the form fills two list boxes: every song in one, and the emptied
' ExportSongIDs table in the other. Add and remove buttons move rows between the two in-memory
' tables. The export button writes the chosen rows into ExportSongIDs, and the chosen folder sets
' the temporary work folder and the zip path. Next starts Timer1, which steps through stages held
' in intTime: songs first, then pictures and annotations, then cleanup and a result message. Each
' xmlIO export call reads its song list from ExportSongIDs through a subquery, so that table must
' be filled before the timer starts.
Imports System.IO

Imports VistaDB
Imports VistaDB.Provider

Public Class Export
    Private mbProcessing As Boolean
    Dim dsExport As DataSet
    Dim dtExport As DataTable
    Dim dsImport As DataSet
    Dim dtImport As DataTable
    Dim da As VistaDBDataAdapter
    Dim da2 As VistaDBDataAdapter
    ''' <summary>
    ''' Holds the songs now chosen for export, keyed by SongID. Adding a song whose key is already
    ''' there raises an error, which the move methods catch and show.
    ''' </summary>
    Dim colSongs As Collection
    Dim moveSong As Song
    Dim dv As DataView
    Public backupXML As xmlIO
    ''' <summary>
    ''' Stage marker for Timer1_Tick and also the progress-bar target: 0 starts, 40 runs pictures,
    ''' 110 finishes, and 91 is a holding value. Other values make each tick step the bar until it
    ''' reaches that number.
    ''' </summary>
    Dim intTime As Integer

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Dim bOK As Boolean = True
        'ready to export
        If bOK = Panel1.Visible Then
            If Not backupXML Is Nothing Then
                If backupXML.backupFolder = "" Then
                    ShowMessageBox("Please select destination folder.", "No destination folder selected", "OK", "")
                    Return
                Else
                    ' Resetting intTime to 0 makes the first timer tick create the work folder and
                    ' start the song export.
                    intTime = 0
                    Panel1.Visible = False
                    Panel2.Visible = False
                    Panel3.Visible = True
                    Timer1.Enabled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every session starts by deleting all rows in ExportSongIDs, so songs left from an earlier
    ''' export are never included. This delete runs outside the Try, so a failure here is not caught
    ''' by this method.
    ''' </summary>
    Public Sub fillExportSongs()
        Dim dbConn As New VistaDBConnection(dbConnections.curConString)
        Dim cmd As VistaDBCommand = New VistaDBCommand
        cmd.CommandText = "Delete from ExportSongIDs"
        cmd.CommandType = CommandType.Text
        cmd.Connection = dbConn
        dbConn.Open()
        Call cmd.ExecuteNonQuery()

        Try
            btnscolour(btnRecent, True)
            btnscolour(btnTitle, False)
            ' Newest songs come first, with the title as tie-break, which matches the Recent
            ' button being shown as selected.
            Dim strSQL As String = "SELECT SongID, DefaultTitle as title, CreateDate FROM Songs order by CreateDate desc, DefaultTitle"
            da = New VistaDBDataAdapter(strSQL, dbConn)
            dsExport = New DataSet
            da.Fill(dsExport, "Songs")
            dtExport = New DataTable
            dtExport = dsExport.Tables("Songs")
            dv = New DataView
            dv = dtExport.DefaultView
            ' lbTitles is bound to dv, not the table, so deleting through dv removes the row from
            ' the list and the sort buttons reorder it.
            lbTitles.DataSource = dv
            lbTitles.DisplayMember = "Title"
            lbTitles.ValueMember = "SongID"

            ' ExportSongIDs was just emptied, so this fill gives dtImport the table's columns but
            ' no rows.
            strSQL = "SELECT SongID, Title FROM ExportSongIDs order by Title"
            da2 = New VistaDBDataAdapter(strSQL, dbConn)
            dsImport = New DataSet
            da2.Fill(dsImport, "Songs")

            ' The insert parameters map to the SongID and Title source columns, so da2.Update in
            ' btnExport_Click inserts each row added to dtImport.
            cmd = New VistaDBCommand("Insert into ExportSongIDs values(@SongID, @Title)", dbConn)
            cmd.Parameters.Add("@SongID", VistaDBType.Int, 4, "SongID")
            cmd.Parameters.Add("@Title", VistaDBType.NVarChar, 50, "Title")
            da2.InsertCommand = cmd
            dtImport = New DataTable
            dtImport = dsImport.Tables("Songs")
            lbExport.DataSource = dtImport
            lbExport.DisplayMember = "Title"
            lbExport.ValueMember = "SongID"
        Catch ex As System.Exception
            gMsgResult = ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try
        dbConn.Close()
    End Sub
    Private Sub ShowLabels()
        lblExportList.Text = "Songs to be exported"
    End Sub
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        MoveToExport()
    End Sub
    ''' <summary>
    ''' Copies each selected song into dtImport and colSongs, then removes it from the source list.
    ''' List indices are gathered first because deleting rows while looping over SelectedItems would
    ''' change that collection mid-loop.
    ''' </summary>
    Private Sub MoveToExport()
        Try
            Dim drv As DataRowView
            Dim dr As DataRow
            Dim colSel As Collection
            With lbTitles
                colSel = New Collection
                For Each drv In .SelectedItems
                    moveSong = New Song
                    moveSong.SongID = drv(.ValueMember)
                    moveSong.CurrentTitle = .GetItemText(drv)
                    colSongs.Add(moveSong, moveSong.SongID)
                    dr = dtImport.NewRow
                    dr.Item("Title") = moveSong.CurrentTitle
                    dr.Item("SongID") = moveSong.SongID
                    dtImport.Rows.Add(dr)

                    ' Keeps the item's position in the list so it can be deleted through dv after
                    ' the loop.
                    colSel.Add(.Items.IndexOf(drv))
                Next
                'remove the selected items from the list
                For i As Integer = colSel.Count To 1 Step -1
                    dv.Delete(colSel(i).ToString)
                Next
            End With
            lbExport.ClearSelected()
        Catch ex As System.Exception
            gMsgResult = ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of MoveToExport: takes each selected song out of colSongs and adds it back to
    ''' dtExport as a new row, so it reappears in lbTitles under the current sort.
    ''' </summary>
    Private Sub MoveToImport()
        Try
            Dim drv As DataRowView
            Dim dr As DataRow
            Dim colSel As Collection
            With lbExport
                colSel = New Collection
                For Each drv In .SelectedItems
                    moveSong = New Song
                    moveSong.SongID = drv(.ValueMember)
                    moveSong.CurrentTitle = .GetItemText(drv)
                    colSongs.Remove(moveSong.SongID)
                    dr = dtExport.NewRow
                    dr.Item("Title") = moveSong.CurrentTitle
                    dr.Item("SongID") = moveSong.SongID
                    dtExport.Rows.Add(dr)

                    colSel.Add(.Items.IndexOf(drv))
                Next
                'remove the selected items from the list
                For i As Integer = colSel.Count To 1 Step -1
                    ' Uses the list index as the table row index. This relies on lbExport being
                    ' bound to dtImport with no sort, so both show rows in the same order.
                    ' Rows.Remove drops the row entirely, so it will not appear in GetChanges or
                    ' be inserted.
                    dtImport.Rows.Remove(dtImport.Rows(colSel(i).ToString))
                Next
            End With
            lbTitles.ClearSelected()
        Catch ex As System.Exception
            gMsgResult = ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try
    End Sub
    Private Sub btnMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMinus.Click
        MoveToImport()
    End Sub
    Private Sub btnAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAll.Click
        moveAlltoExport()
    End Sub
    ''' <summary>
    ''' Returns every song in the export list to the source list, then clears dtImport. Cleared rows
    ''' are gone rather than marked deleted, so nothing from them reaches ExportSongIDs.
    ''' </summary>
    Private Sub MoveAlltoImport()
        Try
            Dim drv As DataRowView
            Dim dr As DataRow
            With lbExport
                For Each drv In .Items
                    moveSong = New Song
                    moveSong.SongID = drv(.ValueMember)
                    moveSong.CurrentTitle = .GetItemText(drv)
                    colSongs.Remove(moveSong.SongID)
                    dr = dtExport.NewRow
                    dr.Item("Title") = moveSong.CurrentTitle
                    dr.Item("SongID") = moveSong.SongID
                    dtExport.Rows.Add(dr)
                Next
                dtImport.Clear()
            End With
            lbTitles.ClearSelected()
        Catch ex As System.Exception
            gMsgResult = ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try
    End Sub
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        MoveAlltoImport()
    End Sub
    ''' <summary>
    ''' Moves every visible source song into the export list, then clears dtExport so lbTitles
    ''' becomes empty.
    ''' </summary>
    Private Sub moveAlltoExport()
        Try
            Dim drv As DataRowView
            Dim dr As DataRow
            With lbTitles
                For Each drv In .Items
                    moveSong = New Song
                    moveSong.SongID = drv(.ValueMember)
                    moveSong.CurrentTitle = .GetItemText(drv)
                    colSongs.Add(moveSong, moveSong.SongID)
                    dr = dtImport.NewRow
                    dr.Item("Title") = moveSong.CurrentTitle
                    dr.Item("SongID") = moveSong.SongID
                    dtImport.Rows.Add(dr)
                Next
                dtExport.Clear()
            End With
            lbExport.ClearSelected()
        Catch ex As System.Exception
            gMsgResult = ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Try
            ' GetChanges returns only the rows added since the fill, or Nothing when no song was
            ' chosen. In that case the form stays on the selection panel.
            Dim d As DataTable = dtImport.GetChanges
            If Not d Is Nothing Then
                ' The chosen SongIDs must be in ExportSongIDs before the timer runs, because every
                ' later export call selects from that table.
                da2.Update(d)
                Panel2.Visible = False
                Panel1.Visible = True
                lblBrowse.Text = "Destination folder:"
            End If
        Catch ex As System.Exception
            gMsgResult = ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim fD As New FolderBrowserDialog
        fD.Description = "Destination Folder"
        If fD.ShowDialog = DialogResult.OK Then
            backupXML = New xmlIO
            Try
                ' The temporary work folder is named with the current date and time, with colons
                ' turned into underscores because Windows does not allow colons in file names. An
                ' existing folder of that name is deleted so old files do not mix into this
                ' export.
                backupXML.backupFolder = Path.GetTempPath & "PMzip_Export" & Format(Date.Today, "dd_MM_yyyy") & " " & Replace(TimeString, ":", "_")
                If My.Computer.FileSystem.DirectoryExists(backupXML.backupFolder) Then
                    My.Computer.FileSystem.DeleteDirectory(backupXML.backupFolder, FileIO.DeleteDirectoryOption.DeleteAllContents)
                End If
                ' The zip file takes the same kind of date-time stamp but sits in the folder the
                ' user picked. It is also handed to zipFunctions as the current target.
                backupXML.backupZipFolder = fD.SelectedPath & "\PMzip_Export" & Format(Date.Today, "dd_MM_yyyy") & " " & Replace(TimeString, ":", "_") & ".pmz5"
                lblBackupFolder.Text = backupXML.backupZipFolder
                zipFunctions.curZipFile = backupXML.backupZipFolder
            Catch ex As System.Exception
                gMsgResult = ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
            End Try
        End If
        fD = Nothing
    End Sub

    Private Sub Export_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        callhelp.generalhelp()
    End Sub

    Private Sub Export_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = CurrentUser.mainBackColour
        settoolstrip(tsMain)
        settablelayout(TableLayoutPanel1, 1)
        settablelayout(TableLayoutPanel2, 1)
        settablelayout(TableLayoutPanel3, 1)
        tslDesc.Text = "Export"
        Me.Text = "Export Songs"
        Panel1.Visible = False
        Panel2.Visible = True
        ' fillExportSongs binds both lists before colSongs is created. This order is fine because
        ' songs are only moved later, by button clicks.
        fillExportSongs()
        ShowLabels()
        colSongs = New Collection
    End Sub
    ''' <summary>
    ''' Exports pictures and annotations for the songs in ExportSongIDs and shows the result icon.
    ''' It then sets intTime to 110 so the next tick runs the finishing stage.
    ''' </summary>
    Private Sub BackupPics()
        With backupXML
            .ExportSelPics(tspb, "select SongID from ExportSongIDs")
            .ExportSelAnnots(tspb, "select SongID from ExportSongIDs")
            If backupXML.SaveValid = False Then
                SetCancelImage(pbImage)
            Else
                SetOKImage(pbImage)
            End If
        End With
        intTime = 110
    End Sub
    ''' <summary>
    ''' Errors from ExportSongs are swallowed here. Success is judged only by SaveValid, and intTime
    ''' is set to 40 so the next tick moves on to pictures.
    ''' </summary>
    Private Sub backupSongs()
        Try
            backupXML.ExportSongs("where SongID in(select SongID from ExportSongIDs)")
        Catch
        End Try
        If backupXML.SaveValid = False Then
            SetCancelImage(pbSongs)
        Else
            SetOKImage(pbSongs)
        End If
        intTime = 40
    End Sub
    ''' <summary>
    ''' Exports each song in the export list on its own. Pictures and annotations are written only
    ''' when that song's export set SaveValid, and the temporary folder is removed after each song.
    ''' A title such as "Amazing Grace!" becomes "Amazing Grace" once the listed punctuation is
    ''' dropped. Any error ends the loop silently, and intTime is then set to 110.
    ''' </summary>
    Private Sub exportIndividual()
        Dim strFolder As String = backupXML.backupZipFolder
        Try
            For i As Integer = 0 To lbExport.Items.Count - 1
                backupXML.backupFolder = Path.GetTempPath & "PMzip_Export" & Format(Date.Today, "dd_MM_yyyy") & " " & Replace(TimeString, ":", "_")
                ' Reads dtImport by the same index as lbExport, which works because the list shows
                ' the table's rows in order.
                With dtImport.Rows(i)
                    Dim iSongId As Integer = CInt(.Item("SongID"))
                    Dim strWhere As String = " where SongID = " & iSongId
                    Dim strFileName As String = CStr(.Item("Title"))
                    Dim strSafeFilename As String = ""
                    For j As Integer = 1 To strFileName.Length
                        If InStr("/\?%*:;|<>.',#!", Mid(strFileName, j, 1)) = 0 Then
                            strSafeFilename &= Mid(strFileName, j, 1)
                        End If
                    Next
                    zipFunctions.curZipFile = backupXML.backupZipFolder
                    backupXML.ExportSongs(strWhere)
                    If backupXML.SaveValid Then
                        backupXML.exportIndividualPic(iSongId)
                        backupXML.exportIndividualAnnot(iSongId)
                    End If
                    If My.Computer.FileSystem.DirectoryExists(backupXML.backupFolder) Then
                        My.Computer.FileSystem.DeleteDirectory(backupXML.backupFolder, FileIO.DeleteDirectoryOption.DeleteAllContents)
                    End If
                End With
            Next
        Catch ex As System.Exception
        End Try
        intTime = 110
    End Sub
    Private Sub SetCancelImage(ByVal pb As PictureBox)
        pb.Image = My.Resources.cancel
    End Sub
    Private Sub SetOKImage(ByVal pb As PictureBox)
        pb.Image = My.Resources.base_checkmark_32
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            Select Case intTime
                Case 0
                    If Not My.Computer.FileSystem.DirectoryExists(backupXML.backupFolder) Then
                        My.Computer.FileSystem.CreateDirectory(backupXML.backupFolder)
                    End If

                    ' intTime is set to 41 before backupSongs runs. backupSongs leaves it at 40
                    ' when it returns, so the following tick enters the picture stage.
                    intTime = 41
                    tspb.Value = 10
                    SetOKImage(pbFolder)
                    Refresh()
                    tspb.Refresh()
                    Dim curMsg As New RefreshFunction.MSG
                    RefreshFunction.PeekMessage(curMsg, IntPtr.Zero, 0, 0, 0)
                    If backupXML.SaveValid Then
                        backupSongs()
                    End If
                Case 40
                    If backupXML.SaveValid Then
                        ' Setting 91 before the long picture export means any tick that arrives
                        ' during it falls into Case 91 and does nothing. BackupPics then sets 110
                        ' itself.
                        intTime = 91
                        tspb.Value = 50
                        BackupPics()
                    Else
                        ' If the song stage failed, pictures are skipped and the next tick goes
                        ' straight to the finish.
                        intTime = 110
                    End If
                Case 110
                    tspb.Value = tspb.Maximum
                    Refresh()
                    tspb.Refresh()
                    Timer1.Enabled = False
                    ' The temporary work folder is removed whether or not the export succeeded.
                    ' The form then closes in both outcomes.
                    If My.Computer.FileSystem.DirectoryExists(backupXML.backupFolder) Then
                        My.Computer.FileSystem.DeleteDirectory(backupXML.backupFolder, FileIO.DeleteDirectoryOption.DeleteAllContents)
                    End If
                    If backupXML.SaveValid Then
                        ShowMessageBox("Export successful", "Export Successful", "OK", "")
                        Me.Close()
                    Else
                        ShowMessageBox("Export failed - " & backupXML.curError, "Export failed", "OK", "")
                        Me.Close()
                    End If
                Case 91
                    'do nothing just display current amount
                Case Else
                    ' Moves the bar one step per tick until it reaches intTime, so the stage value
                    ' doubles as the progress target.
                    If tspb.Value < intTime Then
                        tspb.PerformStep()
                        tspb.Refresh()
                        Dim curMsg As New RefreshFunction.MSG
                        RefreshFunction.PeekMessage(curMsg, IntPtr.Zero, 0, 0, 0)
                    End If
            End Select
        Catch ex As System.Exception
            ' The timer is stopped before the message box, so no further ticks run while it is
            ' open or after the form closes.
            Timer1.Enabled = False

            ShowMessageBox("Export Failed - " & ex.Message, "Export Failed", "OK", "")
            Me.Close()
        End Try
    End Sub

    Private Sub btnRecent_Click(sender As Object, e As System.EventArgs) Handles btnRecent.Click
        ' dv is Nothing if the list fill failed, and then the sort buttons do nothing. Errors from
        ' setting Sort are ignored, so the button colours stay as they were.
        If dv Is Nothing = False Then
            Try
                dv.Sort = "CreateDate desc, Title"
                btnscolour(btnRecent, True)
                btnscolour(btnTitle, False)
            Catch
            End Try
        End If
    End Sub

    Private Sub btnTitle_Click(sender As Object, e As System.EventArgs) Handles btnTitle.Click
        If dv Is Nothing = False Then
            Try
                dv.Sort = "Title"
                btnscolour(btnRecent, False)
                btnscolour(btnTitle, True)
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Closes the Management form and opens the home form before this dialog closes itself.
    ''' </summary>
    Private Sub tsbStart_Click(sender As System.Object, e As System.EventArgs) Handles tsbStart.Click
        Management.Close()
        frmHome.Show()
        Me.Close()
    End Sub

    Private Sub tsbManagement_Click(sender As System.Object, e As System.EventArgs) Handles tsbManagement.Click
        Management.Show()
        Me.Close()
    End Sub

    Private Sub tsbReturn_Click(sender As System.Object, e As System.EventArgs) Handles tsbReturn.Click
        Management.Show()
        Me.Close()
    End Sub
End Class
