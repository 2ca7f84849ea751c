' Shows the user's remote storage use, runs song and playlist transfers on a background worker,
' and handles searching, filtering and tab syncing for a form with local and Box grids side by
' side. When the form is shown it fills the local song and playlist grids and then logs in;
' getStorage turns the service's allowed and used figures into a label and a two-label progress
' bar. Transfers are chosen by the shared strThreadOp field: DoWork runs that operation once per
' drive in mgr, ProgressChanged writes strRTBmessage to a log box, and RunWorkerCompleted
' refreshes whichever grid changed and shows the report. The paired tab controls and grids keep
' each other in step through the mbTabChanging flag and mutual ClearSelection calls.
Imports VistaDB.Provider
Imports GdPicture
Imports System.ServiceModel
Imports System.ComponentModel
Imports Syncfusion.Windows.Forms.Tools
Imports WMPLib

Partial Public Class PMBoxIntegrationAF
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Asks the service for the user's storage row and draws it. Column 0 is the allowance in MB
    ''' and column 1 the bytes used. Every early exit resets the cursor before returning.
    ''' </summary>
    Private Sub getStorage()
        Me.Cursor = Cursors.WaitCursor
        lbluserName.Text = "Username: " & gUserName
        lblUserAccount.Text = gUserName & vbCrLf & gUserType & " account"
        ' Reset first, so every failure path below leaves both globals at zero rather than holding
        ' values from an earlier call.
        gAllowedStorage = 0
        gActualStorage = 0
        Dim ds As DataSet
        Try
            ds = WebCall(Function() PMService.MyStorage(gUserID, "YOUR_SERVICE_KEY"))
        Catch ex As Exception
            ShowMessageBox(getLangWebMsg("Cannot connect, please check your internet connection"), getLangMessage("Error"), "OK", "")
            enableWebctls(False)
            lblUsed.Width = 0
            lblRemain.Width = flpProgess.Width
            lblUsed.Height = flpProgess.Height
            lblRemain.Height = flpProgess.Height
            Me.Cursor = Cursors.Default
            Return
        End Try
        Try
            ' An empty result table skips all updates, so the labels keep whatever they showed
            ' before and both globals stay zero.
            If ds.Tables(0).Rows.Count > 0 Then
                Dim dblUsed As Double = 0
                Dim dblTot As Double = 0
                Dim dr As DataRow = ds.Tables(0).Rows(0)
                If IsNumeric(dr(0)) Then
                    dblTot = CDbl(dr(0))
                    ' Stored in bytes so it can be compared with the byte count in column 1, e.g.
                    ' 500 MB gives 500 * 1024 * 1024 = 524,288,000.
                    gAllowedStorage = dr(0) * 1024 * 1024
                Else
                    ShowMessageBox(getLangWebMsg("Error encountered while checking storage details - please check your internet connection or contact EvsatorSoftware"), "Error", "OK", "")
                    lblStorage.Text = ""
                    flpProgess.Visible = False
                    btnUpload.Enabled = False
                    gAllowedStorage = 0
                    Me.Cursor = Cursors.Default
                    Return
                End If
                If IsNumeric(dr(1)) Then
                    ' Bytes are converted to MB for display, e.g. 52,428,800 / 1,048,576 = 50.00
                    ' MB. A non-numeric value counts as nothing used.
                    dblUsed = CDbl(dr(1)) / (1024 * 1024)
                    gActualStorage = dr(1)
                Else
                    dblUsed = 0
                    gActualStorage = 0
                End If
                ' Allowances over 1000 MB are shown in GB by dividing by 1000, not 1024, so 2000
                ' becomes "2 GB".
                If dblTot > 1000 Then
                    lblStorage.Text = "Used: " & Format(dblUsed, "0.00") & " MB of " & dblTot / 1000 & " GB"
                Else
                    lblStorage.Text = "Used: " & Format(dblUsed, "0.00") & " MB of " & dblTot & " MB"
                End If
                flpProgess.Visible = True
                Dim intProgWidth As Integer = flpProgess.Width
                ' A zero allowance draws a full red bar and disables the Box filter, delete,
                ' upload and download buttons and the Box tabs. This also avoids dividing by zero
                ' below.
                If dblTot = 0 Then
                    lblUsed.Width = intProgWidth - 2
                    lblUsed.BackColor = Color.Red
                    lblRemain.Width = 0
                    btnFilterBox.Enabled = False
                    btnDeleteRow.Enabled = False
                    btnUpload.Enabled = False
                    btnDownload.Enabled = False
                    tcBox.Enabled = False
                Else
                    ' The percentage picks the bar colour: up to 50 green, up to 75 blue, up to 95
                    ' orange, above that red. For example 80 MB used of 100 MB is 80%, which is
                    ' orange.
                    Dim dblPerc As Double = (100 * dblUsed) / dblTot
                    If dblPerc <= 50 Then
                        lblUsed.BackColor = Color.LightGreen
                    ElseIf dblPerc <= 75 Then
                        lblUsed.BackColor = Color.CornflowerBlue
                    ElseIf dblPerc <= 95 Then
                        lblUsed.BackColor = Color.Orange
                    Else
                        lblUsed.BackColor = Color.Red
                    End If
                    ' The used segment is proportional to the fraction used, and the remainder
                    ' fills the rest less 2 pixels. For example, a width of 200 with 80 of 100 MB
                    ' used gives 160 used and 38 remaining.
                    lblUsed.Width = intProgWidth * dblUsed / dblTot
                    lblRemain.Width = intProgWidth - lblUsed.Width - 2
                End If
                lblUsed.Height = flpProgess.Height
                lblRemain.Height = flpProgess.Height
            End If
        Catch ex As Exception
            ShowMessageBox(getLangWebMsg("Error encountered - check your internet connection"), "Error", "OK", "")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnLogin_Click(sender As Object, e As EventArgs) Handles btnLogin.Click
        ' The button's text decides whether it logs in or out. Logging out disables web controls,
        ' clears both Box grids and sets the text back to "Login".
        If btnLogin.Text = "Login" Then
            Login()
        Else
            enableWebctls(False)
            dgvPMBox.DataSource = Nothing
            dgvPMBox.Columns.Clear()
            dgvBoxPL.DataSource = Nothing
            btnLogin.Text = "Login"
        End If
    End Sub

    ''' <summary>
    ''' Hands the address to the shell, which opens it with the default handler. Any failure is
    ''' reported with the exception's message.
    ''' </summary>
    Private Sub goLink(strurl As String)
        Try
            Process.Start(strurl)
        Catch ex As Exception
            ShowMessageBox(getLangWebMsg("Cannot open web page. Make sure you are connected to the internet.") & Chr(13) & getLangMessage("Error: ") & ex.Message, getLangWebMsg("Cannot open web page"), "OK", "")
        End Try
    End Sub

    Private Sub PMboxIntegration_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        resizeOps()
    End Sub

    ''' <summary>
    ''' Centres the progress panel within the form on each axis. Where the panel is at least as
    ''' large as the form, it is pinned to 0 instead.
    ''' </summary>
    Private Sub resizeOps()
        If pnlProgess.Width < Me.Width Then
            pnlProgess.Left = (Me.Width - pnlProgess.Width) / 2
        Else
            pnlProgess.Left = 0
        End If
        If pnlProgess.Height < Me.Height Then
            pnlProgess.Top = (Me.Height - pnlProgess.Height) / 2
        Else
            pnlProgess.Top = 0
        End If
    End Sub

    ''' <summary>
    ''' The local song and playlist grids are filled from the local database before Login is called.
    ''' </summary>
    Private Sub PMboxIntegration_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        lastUpdateSong = ""
        fillLocal()
        fillLocalPL()
        Login()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. Each pass runs the selected operation against the current drv,
    ''' then advances drvIndex and loads the next drive from mgr. Cancellation is only checked at
    ''' the top of a pass, so a drive's operation always finishes before the worker stops.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)
        For i As Integer = 0 To drvCount - 1
            If BackgroundWorker1.CancellationPending = True Then
                e.Cancel = True
                Exit For
            Else
                Select Case strThreadOp
                    Case "Upload"
                        UploadSongs()
                    Case "Download"
                        DownloadSongs()
                    Case "Delete"
                        DeleteSongs()
                    Case "UploadPL"
                        UploadPlaylist()
                    Case "DownloadPL"
                        DownloadPlaylist()
                    Case "DeletePL"
                        DeletePL()
                End Select
                ' With several drives, progress rises by an equal share per drive, e.g. 3 drives
                ' give 33.33 each, so intPerc goes 33, 67, 100. With a single drive it is not
                ' changed here.
                If drvCount > 1 Then
                    dblPerc += 100 / drvCount
                    intPerc = CInt(dblPerc)
                End If
                ' Clamped so accumulated rounding can never push the value past the progress bar's
                ' maximum.
                If intPerc > 100 Then intPerc = 100
                drvIndex += 1
                ' Guard so the last pass does not index mgr past its final drive.
                If drvIndex < drvCount Then
                    drv = mgr(drvIndex) 'Get the next drive
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Runs on the UI thread. Operations that change the Box log to rtbPMBox, and downloads log to
    ''' rtbPM4. ProgressPercentage must be within the bar's 0 to 100 range, or assigning it throws.
    ''' </summary>
    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        Select Case strThreadOp
            Case "Upload", "Delete", "UploadPL", "DeletePL"
                updateRTFbox(rtbPMBox, strRTBmessage)
            Case "Download", "DownloadPL"
                updateRTFbox(rtbPM4, strRTBmessage)
        End Select
        pbProcess.Value = e.ProgressPercentage
        If BackgroundWorker1.CancellationPending = True Then
            lblOperation.Text = strRTBmessage & vbNewLine & vbNewLine & "Cancellation pending .. please wait"
        Else
            lblOperation.Text = strRTBmessage
        End If

    End Sub

    ''' <summary>
    ''' Each case refreshes only the grid whose contents changed, and only when its flag shows that
    ''' something was transferred. Uploads and deletes refresh the Box side, and downloads refresh
    ''' the local side. The flag is then cleared and the log button shown.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Try
            Select Case strThreadOp
                Case "Upload"
                    If mbUploaded Then
                        dgvLocal.ClearSelection()
                        fillBox()
                        mbUploaded = False
                        btnLog.Visible = True
                    End If
                Case "Delete"
                    If mbSongUpdated Then
                        dgvPMBox.ClearSelection()
                        fillBox()
                        mbSongUpdated = False
                        btnLog.Visible = True
                    End If
                Case "Download"
                    If mbSongUpdated Then
                        gRefreshSongs = True
                        dgvPMBox.ClearSelection()
                        fillLocal()
                        mbSongUpdated = False
                        btnLog.Visible = True
                    End If
                Case "UploadPL"
                    If mbUploaded Then
                        dgvLocalPL.ClearSelection()
                        fillBoxPL()
                        mbUploaded = False
                        btnLog.Visible = True
                    End If
                Case "DownloadPL"
                    If mbSongUpdated Then
                        gRefreshPLs = True
                        dgvBoxPL.ClearSelection()
                        fillLocalPL()
                        mbSongUpdated = False
                        btnLog.Visible = True
                    End If
                Case "DeletePL"
                    If mbSongUpdated Then
                        dgvBoxPL.ClearSelection()
                        fillBoxPL()
                        mbSongUpdated = False
                        btnLog.Visible = True
                    End If
            End Select
        Catch ex As Exception
        End Try
        lblOperation.Text = ""
        pbProcess.Value = 0
        GoBackgroundWorker(False)
        Me.Cursor = Cursors.Default
        ' A storage-limit warning takes precedence over the cancellation message, so at most one
        ' of the two is shown.
        If mbStorageWarning Then
            MessageBox.Show(getLangWebMsg("You have reached the storage capacity on your Box.") & vbCrLf & getLangWebMsg("Either delete some songs or upgrade your subscription."), getLangWebMsg("Maximum storage reached"))
            mbStorageWarning = False
        ElseIf mbCancelled Then
            ShowMessageBox(getLangMessage("Operation was cancelled"), getLangMessage("Stopped"), "OK", "")
        End If
        ' The report dialog is shown after every operation, then the accumulated message and the
        ' cancel flag are cleared for the next run.
        My.Forms.Report.rtbReport.Text = strMessage
        My.Forms.Report.ShowDialog()
        mbCancelled = False
        strMessage = ""
        ' Libraries are reloaded only when an operation flagged a library change.
        If mbLibUpdate Then
            VistaDBConn.setLibraries()
            mbLibUpdate = False
        End If
    End Sub

    ''' <summary>
    ''' Switches the form in and out of its busy state: it shows the progress panel, disables the
    ''' main split container and the log button, and mirrors the state into mbUpdating. Leaving the
    ''' busy state hides the panel but leaves pbProcess and btnCancel visibility as they were.
    ''' </summary>
    Private Sub GoBackgroundWorker(bVal As Boolean)
        pnlProgess.Visible = bVal
        If bVal Then
            pbProcess.Visible = bVal
            btnCancel.Visible = True
        End If
        scMain.Enabled = Not bVal
        btnLog.Enabled = Not bVal
        If bVal Then
            ' With exactly one drive the cancel button is hidden, because DoWork only checks for
            ' cancellation before a drive starts. A single drive therefore has no later check for
            ' a cancel request to reach.
            If mgr.Count = 1 Then
                btnCancel.Visible = False
            Else
                btnCancel.Visible = True
            End If
        End If

        mbUpdating = bVal

    End Sub

    ''' <summary>
    ''' mbCancelled lets the completed handler show the "stopped" message. CancelAsync only sets
    ''' CancellationPending, which DoWork checks at its next drive boundary.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        mbCancelled = True
        BackgroundWorker1.CancelAsync()
    End Sub

    ''' <summary>
    ''' Clearing the other grid means that, after focus moves, at most one of the two song grids
    ''' shows a selection.
    ''' </summary>
    Private Sub dgvPMBox_Enter(sender As Object, e As EventArgs) Handles dgvPMBox.Enter
        If dgvPMBox.SelectedRows.Count > 0 Then
            dgvLocal.ClearSelection()
        End If
    End Sub

    Private Sub dgvLocal_Enter(sender As Object, e As EventArgs) Handles dgvLocal.Enter
        If dgvLocal.SelectedRows.Count > 0 Then
            dgvPMBox.ClearSelection()
        End If
    End Sub


    ''' <summary>
    ''' Setting tcBox.SelectedIndex raises tcBox's own handler. The flag stops that handler from
    ''' syncing back and running changetabsettings a second time.
    ''' </summary>
    Private Sub tcLocal_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tcLocal.SelectedIndexChanged
        If Not mbTabChanging Then
            mbTabChanging = True
            If tcLocal.SelectedIndex <> tcBox.SelectedIndex Then
                tcBox.SelectedIndex = tcLocal.SelectedIndex
            End If
            changetabsettings()
            mbTabChanging = False
        End If
    End Sub

    ''' <summary>
    ''' Tab 0 is the song view, with filters and overwrite options. Any other tab hides those
    ''' controls and enables both transfer buttons.
    ''' </summary>
    Private Sub changetabsettings()
        If tcLocal.SelectedIndex = 0 Then
            btnInfo.Visible = False
            btnOptions.Visible = True
            lblOptions.Visible = True
            btnFilterPC.Visible = True
            ' btnFilterBox is disabled by getStorage when the allowance is zero, so this check
            ' keeps a tab switch from re-enabling transfers in that case. "Registered" users
            ' cannot upload songs.
            If btnFilterBox.Enabled Then
                btnFilterBox.Visible = True
                btnDownload.Enabled = True
                If gUserType = "Registered" Then
                    btnUpload.Enabled = False
                Else
                    btnUpload.Enabled = True
                End If
            End If
        Else
            btnOptions.Visible = False
            lblOptions.Visible = False
            btnInfo.Visible = True
            btnFilterPC.Visible = False
            btnFilterBox.Visible = False
            btnDownload.Enabled = True
            btnUpload.Enabled = True
        End If
    End Sub

    Private Sub tcBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tcBox.SelectedIndexChanged
        If Not mbTabChanging Then
            mbTabChanging = True
            If tcBox.SelectedIndex <> tcLocal.SelectedIndex Then
                tcLocal.SelectedIndex = tcBox.SelectedIndex
            End If
            changetabsettings()
            mbTabChanging = False
        End If
    End Sub

    ''' <summary>
    ''' Shows the playlist rows in a modal preview dialog, titled with the given name.
    ''' </summary>
    Private Sub PreviewPL(ds As DataSet, strPLName As String)
        Dim pv As New ViewPLLocal(ds)
        Try
            pv.lblPLname.Text = strPLName
            pv.ShowDialog()
        Catch ex As Exception
            ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
        End Try
    End Sub

    ''' <summary>
    ''' Needs exactly one selected row. Cell 0 holds the playlist id and cell 1 its name. Rows come
    ''' back ordered by posn, so the preview lists songs in playlist order. Only VistaDB errors are
    ''' caught here.
    ''' </summary>
    Private Sub dgvLocalPL_DoubleClick(sender As Object, e As EventArgs) Handles dgvLocalPL.DoubleClick
        If dgvLocalPL.SelectedRows.Count = 1 Then
            Dim ds As New DataSet
            thisPLID = dgvLocalPL.SelectedRows(0).Cells(0).Value
            Try
                Using conn As New VistaDBConnection(dbConnections.curConString)
                    conn.Open()
                    Dim sql As String = "select songid, title, posn from PlaylistDetails where PLID = " & thisPLID & " order by posn"
                    Dim da As New VistaDBDataAdapter(sql, conn)
                    da.Fill(ds)
                    conn.Close()
                End Using
                PreviewPL(ds, dgvLocalPL.SelectedRows(0).Cells(1).Value)
            Catch ex As VistaDBException
                MessageBox.Show(ex.Message, getLangPLMsg("Cannot open Playlist"))
            End Try
        End If
    End Sub

    ''' <summary>
    ''' In the Box playlist grid, cell 0 is the id and cell 2 is the name, which is a different
    ''' column from the local grid. DoEvents lets the wait cursor paint before the blocking web
    ''' call.
    ''' </summary>
    Private Sub dgvBoxPL_DoubleClick(sender As Object, e As EventArgs) Handles dgvBoxPL.DoubleClick
        If dgvBoxPL.SelectedRows.Count = 1 Then
            thisPLID = dgvBoxPL.SelectedRows(0).Cells(0).Value
            Dim ds As DataSet
            Me.Cursor = Cursors.WaitCursor
            Try
                Application.DoEvents()
                ds = WebCall(Function() PMService.MyPlaylistDtls(thisPLID, "YOUR_SERVICE_KEY"))
                Me.Cursor = Cursors.Default
                PreviewPL(ds, dgvBoxPL.SelectedRows(0).Cells(2).Value)
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                ShowMessageBox(getLangWebMsg("Cannot connect, please check your internet connection"), getLangMessage("Error"), "OK", "")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Selecting in either playlist grid clears the other, so only one side holds a selection.
    ''' </summary>
    Private Sub dgvLocalPL_SelectionChanged(sender As Object, e As EventArgs) Handles dgvLocalPL.SelectionChanged
        If dgvLocalPL.SelectedRows.Count > 0 Then
            dgvBoxPL.ClearSelection()
        End If
    End Sub

    Private Sub dgvBoxPL_SelectionChanged(sender As Object, e As EventArgs) Handles dgvBoxPL.SelectionChanged
        If dgvBoxPL.SelectedRows.Count > 0 Then
            dgvLocalPL.ClearSelection()
        End If
    End Sub

    ''' <summary>
    ''' Toggles the log panel and updates the button's localized text to match.
    ''' </summary>
    Private Sub btnLog_Click(sender As Object, e As EventArgs) Handles btnLog.Click
        If scMain.Panel2Collapsed Then
            scMain.Panel2Collapsed = False
            btnLog.Text = getLangBox("Hide Log")
        Else
            scMain.Panel2Collapsed = True
            btnLog.Text = getLangBox("Show Log")
        End If
    End Sub

    ''' <summary>
    ''' SearchGridValue reports whether it found a match. On a match, the grid is scrolled so its
    ''' current row is the first one displayed. Errors are shown to the user.
    ''' </summary>
    Private Sub searchGrid(dtg As DataGridView, tb As TextBox, colName As String)
        Try
            Dim bResult As Boolean = SearchGridValue(dtg, colName, tb.Text)
            If bResult Then
                dtg.FirstDisplayedScrollingRowIndex = dtg.CurrentRow.Index
            End If
        Catch ex As Exception
            gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
        End Try
    End Sub

    Private Sub btnSearchPM_Click(sender As Object, e As EventArgs) Handles btnSearchPM.Click
        ' An empty search box is ignored.
        If Not tbPMsearch.Text = "" Then
            searchGrid(dgvLocal, tbPMsearch, "DefaultTitle")
        End If
    End Sub

    Private Sub tbPMsearch_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbPMsearch.KeyPress
        ' Because Or binds the carriage return test on its own, Enter searches even when the box
        ' is empty. A line feed only searches when there is text. Handled stops the key from
        ' reaching the text box.
        If e.KeyChar = Chr(13) Or (e.KeyChar = Chr(10) And (Not tbPMsearch.Text = "")) Then
            searchGrid(dgvLocal, tbPMsearch, "DefaultTitle")
            e.Handled = True
        End If
    End Sub

    Private Sub tbPMBoxSearch_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbPMBoxSearch.KeyPress
        ' Same key rule as the local song search, applied to the Box song grid.
        If e.KeyChar = Chr(13) Or (e.KeyChar = Chr(10) And (Not tbPMBoxSearch.Text = "")) Then
            searchGrid(dgvPMBox, tbPMBoxSearch, "DefaultTitle")
            e.Handled = True
        End If
    End Sub

    Private Sub btnSearchPMBox_Click(sender As Object, e As EventArgs) Handles btnSearchPMBox.Click
        If Not tbPMBoxSearch.Text = "" Then
            searchGrid(dgvPMBox, tbPMBoxSearch, "DefaultTitle")
        End If
    End Sub

    Private Sub tbPMPLSearch_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbPMPLSearch.KeyPress
        ' Playlist searches match against the PLName column rather than DefaultTitle.
        If e.KeyChar = Chr(13) Or (e.KeyChar = Chr(10) And (Not tbPMPLSearch.Text = "")) Then
            searchGrid(dgvLocalPL, tbPMPLSearch, "PLName")
            e.Handled = True
        End If
    End Sub

    Private Sub tbBoxPLSearch_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbBoxPLSearch.KeyPress
        If e.KeyChar = Chr(13) Or (e.KeyChar = Chr(10) And (Not tbBoxPLSearch.Text = "")) Then
            searchGrid(dgvBoxPL, tbBoxPLSearch, "PLName")
            e.Handled = True
        End If
    End Sub

    Private Sub btnPMPLSearch_Click(sender As Object, e As EventArgs) Handles btnPMPLSearch.Click
        If Not tbPMPLSearch.Text = "" Then
            searchGrid(dgvLocalPL, tbPMPLSearch, "PLName")
        End If
    End Sub

    Private Sub btnBoxPLSearch_Click(sender As Object, e As EventArgs) Handles btnBoxPLSearch.Click
        If Not tbBoxPLSearch.Text = "" Then
            searchGrid(dgvBoxPL, tbBoxPLSearch, "PLName")
        End If
    End Sub

    ''' <summary>
    ''' Sorting reorders the rows, so the row images are reapplied and the current cell is cleared
    ''' after each sort.
    ''' </summary>
    Private Sub dgvLocal_Sorted(sender As Object, e As EventArgs) Handles dgvLocal.Sorted
        getLocalimg()
        dgvLocal.CurrentCell = Nothing
    End Sub
    Private Sub dgvPMBox_Sorted(sender As Object, e As EventArgs) Handles dgvPMBox.Sorted
        getBoximg()
        dgvPMBox.CurrentCell = Nothing
    End Sub

    ''' <summary>
    ''' Both menu items delete the selected rows through the same DeleteRows routine.
    ''' </summary>
    Private Sub DeleteSelctedRowsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteSelctedRowsToolStripMenuItem.Click
        DeleteRows()
    End Sub

    Private Sub DeleteSelectedRowsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteSelectedRowsToolStripMenuItem.Click
        DeleteRows()
    End Sub

    ''' <summary>
    ''' Same preview as double-clicking the Box playlist grid, but it tells the user to pick a
    ''' playlist when not exactly one is selected.
    ''' </summary>
    Private Sub tsmPreviewPL_Click(sender As Object, e As EventArgs) Handles tsmPreviewPL.Click
        If dgvBoxPL.SelectedRows.Count = 1 Then
            thisPLID = dgvBoxPL.SelectedRows(0).Cells(0).Value
            Dim ds As DataSet
            Me.Cursor = Cursors.WaitCursor
            Try
                Application.DoEvents()
                ds = WebCall(Function() PMService.MyPlaylistDtls(thisPLID, "YOUR_SERVICE_KEY"))
                Me.Cursor = Cursors.Default
                PreviewPL(ds, dgvBoxPL.SelectedRows(0).Cells(2).Value)
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                ShowMessageBox(getLangWebMsg("Cannot connect, please check your internet connection"), getLangMessage("Error"), "OK", "")
            End Try
        Else
            MessageBox.Show(getLangPLMsg("Please select which playlist to preview"), getLangPLMsg("Select playlist"))
        End If
    End Sub

    ''' <summary>
    ''' Acts like a radio group. All five filter buttons are cleared, then the one matching the code
    ''' is checked: 1 Only, 2 Sync, 3 Newer, 4 Older, 5 All. The grid is then filtered, the count
    ''' label updated and the code stored in intPCFilter.
    ''' </summary>
    Private Sub btnCheck(intBtn As Integer)
        tsbPCOnly.CheckState = CheckState.Unchecked
        tsbPCSync.CheckState = CheckState.Unchecked
        tsbPCNewer.CheckState = CheckState.Unchecked
        tsbPCOlder.CheckState = CheckState.Unchecked
        tsbPCAll.CheckState = CheckState.Unchecked
        Select Case intBtn
            Case 1
                tsbPCOnly.CheckState = CheckState.Checked
            Case 2
                tsbPCSync.CheckState = CheckState.Checked
            Case 3
                tsbPCNewer.CheckState = CheckState.Checked
            Case 4
                tsbPCOlder.CheckState = CheckState.Checked
            Case 5
                tsbPCAll.CheckState = CheckState.Checked
        End Select
        localFilter(dgvLocal, intBtn)
        ' visibleRows is a shared field set by localFilter, so it must be read right after that
        ' call.
        totLocal.Text = getLangMessage("No. of songs: ") & visibleRows.ToString
        intPCFilter = intBtn
        popupFilter.HidePopup()
    End Sub
    Private Sub tsbPCOnly_Click(sender As Object, e As EventArgs) Handles tsbPCOnly.Click
        btnCheck(1)
    End Sub

    ''' <summary>
    ''' Runs checkVisible on each row and counts the rows left visible. An exception stops the loop
    ''' silently, leaving the count covering only the rows processed so far.
    ''' </summary>
    Private Sub localFilter(dtg As DataGridView, intbtn As Integer)
        visibleRows = 0
        Try
            For i As Integer = 0 To dtg.RowCount - 1
                checkVisible(dtg, i, intbtn)
                If dtg.Rows(i).Visible Then visibleRows += 1
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tsbPCSync_Click(sender As Object, e As EventArgs) Handles tsbPCSync.Click
        btnCheck(2)
    End Sub

    Private Sub tsbPCNewer_Click(sender As Object, e As EventArgs) Handles tsbPCNewer.Click
        btnCheck(3)
    End Sub

    Private Sub tsbPCOlder_Click(sender As Object, e As EventArgs) Handles tsbPCOlder.Click
        btnCheck(4)
    End Sub

    Private Sub tsbPCAll_Click(sender As Object, e As EventArgs) Handles tsbPCAll.Click
        btnCheck(5)
    End Sub

    ''' <summary>
    ''' Box-side twin of btnCheck, using the same codes 1 to 5. It stores its code in intBoxFilter
    ''' and closes the same shared popup.
    ''' </summary>
    Private Sub btnBoxCheck(intBtn As Integer)
        tsbBoxOnly.CheckState = CheckState.Unchecked
        tsbBoxSync.CheckState = CheckState.Unchecked
        tsbBoxNewer.CheckState = CheckState.Unchecked
        tsbBoxOlder.CheckState = CheckState.Unchecked
        tsbBoxAll.CheckState = CheckState.Unchecked
        Select Case intBtn
            Case 1
                tsbBoxOnly.CheckState = CheckState.Checked
            Case 2
                tsbBoxSync.CheckState = CheckState.Checked
            Case 3
                tsbBoxNewer.CheckState = CheckState.Checked
            Case 4
                tsbBoxOlder.CheckState = CheckState.Checked
            Case 5
                tsbBoxAll.CheckState = CheckState.Checked
        End Select
        localFilter(dgvPMBox, intBtn)
        totPMBox.Text = getLangMessage("No. of songs: ") & visibleRows.ToString
        intBoxFilter = intBtn
        popupFilter.HidePopup()
    End Sub
    Private Sub tsbBoxOnly_Click(sender As Object, e As EventArgs) Handles tsbBoxOnly.Click
        btnBoxCheck(1)
    End Sub

    Private Sub tsbBoxSync_Click(sender As Object, e As EventArgs) Handles tsbBoxSync.Click
        btnBoxCheck(2)
    End Sub

    Private Sub tsbBoxNewer_Click(sender As Object, e As EventArgs) Handles tsbBoxNewer.Click
        btnBoxCheck(3)
    End Sub

    Private Sub tsbBoxOlder_Click(sender As Object, e As EventArgs) Handles tsbBoxOlder.Click
        btnBoxCheck(4)
    End Sub

    Private Sub tsbBoxAll_Click(sender As Object, e As EventArgs) Handles tsbBoxAll.Click
        btnBoxCheck(5)
    End Sub

    ''' <summary>
    ''' Opens the store page through goLink, so a failure is reported rather than thrown.
    ''' </summary>
    Private Sub btnStore_Click(sender As Object, e As EventArgs) Handles btnStore.Click
        goLink("https://www.shop.example")
    End Sub

    ''' <summary>
    ''' Shows the overwrite options dialog modally, owned by this form and kept on top. The Using
    ''' block disposes it once it closes.
    ''' </summary>
    Private Sub btnOptions_Click(sender As Object, e As EventArgs) Handles btnOptions.Click
        Using overOpts As New overwriteOptions
            overOpts.TopMost = True
            overOpts.Owner = Me
            overOpts.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Maps intOptions to the label text: 0 do not overwrite, 1 overwrite if newer, 2 always
    ''' overwrite. Any other value leaves the label unchanged.
    ''' </summary>
    Public Sub changeoptions()
        Select Case intOptions
            Case 0
                lblOptions.Text = "Do not overwrite"
            Case 1
                lblOptions.Text = "Overwrite if newer"
            Case 2
                lblOptions.Text = "Always overwrite"
        End Select
    End Sub


End Class
