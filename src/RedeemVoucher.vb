' Redeems a songbook voucher and copies its songs into the local VistaDB song database. Login and
' register panels take turns inside pnlContainer, a web service checks the typed voucher code, and
' a BackgroundWorker then walks the songbook's rows one at a time. For each song it downloads the
' song data, page images, annotations and link icons into picFolder, and writes the song and its
' child records in one database transaction. Form fields such as drv, drvIndex, intPerc,
' strRTBmessage and strMessage carry state between the worker thread, the progress handler and the
' completion handler. isValidVoucher must succeed, setting intSongbookID, before startDownload
' runs. DuplicateSong must also run before InsertSong, since its result decides between update and
' insert.
Imports System.Data.Common
Imports VistaDB
Imports VistaDB.Provider
Imports System.Data
Imports System.ComponentModel
Imports System.IO

Public Class RedeemVoucher
    Private pnlLogin As New login
    Private pnlRegister As New Register
    ''' <summary>
    ''' Replaced by a new client in isValidVoucher and again in startDownload. The worker thread
    ''' uses the client created in startDownload for every song, file and icon request.
    ''' </summary>
    Private PMService As New PM5WebService.PM5userSoapClient
    Private intSongbookID As Integer
    Private strSongbookname As String
    ''' <summary>
    ''' Current row of the SongbookSongs table. startDownload sets it to row 0, and DoWork moves it
    ''' forward after each DownloadSongs call.
    ''' </summary>
    Private drv As DataRow
    ''' <summary>
    ''' Cleared by any failed page, annotation or file download. While it is False, the remaining
    ''' downloads for the song stop and InsertSong is not called.
    ''' </summary>
    Private mbImgDownloaded As Boolean = True
    ''' <summary>
    ''' Set by DownloadSongs from the DuplicateSong result. InsertSong reads it to choose the
    ''' UpdateSong procedure over AddSong.
    ''' </summary>
    Private mbEdit As Boolean = False
    Private dupSongID As Integer
    Private strThreadOp As String
    ''' <summary>
    ''' True while the worker runs. It makes FormClosing refuse a user close until
    ''' RunWorkerCompleted clears it.
    ''' </summary>
    Private mbUpdating As Boolean = False
    Private intOverwrite As Integer
    Private dsSongbook As DataSet
    ''' <summary>
    ''' drvIndex is the position of drv in SongbookSongs, and drvCount is that table's row count.
    ''' DoWork loops exactly drvCount times.
    ''' </summary>
    Private drvIndex As Integer
    Private drvCount As Integer
    ''' <summary>
    ''' Progress value passed to every ReportProgress call. DoWork clamps it to 100.
    ''' </summary>
    Private intPerc As Integer = 0
    ''' <summary>
    ''' Set only by the Cancel button. RunWorkerCompleted reads it to show the cancelled message.
    ''' </summary>
    Private mbCancelled As Boolean
    ''' <summary>
    ''' Set when InsertSong succeeds for any song. It is used in RunWorkerCompleted to set
    ''' gRefreshSongs.
    ''' </summary>
    Private mbSongUpdated As Boolean
    ''' <summary>
    ''' Accumulated report text, one line per outcome, joined with CRLF by AddtoMessage. Shown in
    ''' the Report dialog when the worker finishes.
    ''' </summary>
    Private strMessage As String = ""
    ''' <summary>
    ''' Running fractional percentage for multi-song downloads, kept so rounding does not drift.
    ''' With 3 songs it becomes 33.3, 66.7 and 100, so intPerc becomes 33, 67 and 100.
    ''' </summary>
    Private dblPerc As Double = 0
    ''' <summary>
    ''' Most recent status line. ProgressChanged shows it, and AddtoMessage appends it to
    ''' strMessage.
    ''' </summary>
    Private strRTBmessage As String = ""
    ''' <summary>
    ''' Shared result flag. setparams, checkCancellation and each stage of InsertSong can clear it,
    ''' and InsertSong returns it.
    ''' </summary>
    Private mbSuccess As Boolean
    Private thisSongID As Integer
    Private dtCreateDate As DateTime
    ''' <summary>
    ''' Set by setparams from musicKey, or from SongKey when musicKey is null. InsertSong then
    ''' passes it to UpdateImages.
    ''' </summary>
    Private curMusicKey As String = ""
    ''' <summary>
    ''' Comma-separated GUIDs of icons that downloadIcons could not add locally. It is passed to
    ''' UpdateSongLinks.
    ''' </summary>
    Private missingIconGUIDs As String = ""
    ''' <summary>
    ''' Failure text from InsertSong. DownloadSongs shows it with the song title when InsertSong
    ''' returns False.
    ''' </summary>
    Private errmessage As String
    Private lastUpdateSong As String = ""

    ''' <summary>
    ''' Only user-initiated closes are blocked, and only while mbUpdating is set. RunWorkerCompleted
    ''' clears mbUpdating before it calls Close, so that close is not cancelled.
    ''' </summary>
    Private Sub RedeemVoucher_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            If mbUpdating Then e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' The login panel fills the container's height and is centred horizontally. The button
    ''' handlers are attached once here, so the same panel instances are reused each time the view
    ''' switches.
    ''' </summary>
    Private Sub RedeemVoucher_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        pnlLogin.LoadSettings()
        pnlContainer.Controls.Add(pnlLogin)
        pnlLogin.Top = 0
        pnlLogin.Height = pnlContainer.Height
        pnlLogin.Left = (pnlContainer.Width - pnlLogin.Width) \ 2
        AddHandler pnlLogin.OK.Click, AddressOf doLogin
        AddHandler pnlLogin.btnRegister.Click, AddressOf doRegister
        AddHandler pnlRegister.btnRegister.Click, AddressOf ValidateRegister
        AddHandler pnlRegister.btnCancelReg.Click, AddressOf showLogin

    End Sub

    ''' <summary>
    ''' pnlLogin.click_OK performs the login check. The voucher panel replaces the login panel only
    ''' when IsValid is True; otherwise the login panel stays in place.
    ''' </summary>
    Private Sub doLogin()
        pnlLogin.click_OK()
        If pnlLogin.IsValid Then
            pnlLogin.Hide()
            pnlContainer.Controls.Remove(pnlLogin)
            pnlVoucher.Visible = True
            lblSubmit.Text = LanguageStrings.getLangMessage("You have successfully logged in to your VeldaRa Box account!")
            lblStatus.Text = LanguageStrings.getLangMessage("When your Voucher Code is successfully validated, all the songs in the songbook will be placed in your VeldaRa Box account, ready for download to VeldaRa.")
            voucherctls(True)
        End If
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Returns from registration to login. Here the login panel is docked to fill the container
    ''' instead of being centred as on first load.
    ''' </summary>
    Private Sub showLogin()
        pnlRegister.Hide()
        pnlContainer.Controls.Remove(pnlRegister)
        pnlLogin.Visible = True
        pnlLogin.LoadSettings()
        pnlContainer.Controls.Add(pnlLogin)
        pnlLogin.Dock = DockStyle.Fill
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Swaps the login panel for the register panel, placed at the top and centred horizontally.
    ''' </summary>
    Private Sub doRegister()
        pnlLogin.Hide()
        pnlContainer.Controls.Remove(pnlLogin)
        pnlRegister.Show()
        pnlContainer.Controls.Add(pnlRegister)
        pnlRegister.Top = 0
        pnlRegister.Left = (pnlContainer.Width - pnlRegister.Width) \ 2
    End Sub

    ''' <summary>
    ''' Returns to the login panel only when pnlRegister.isValid is True and pnlRegister.k equals
    ''' "Success". In every other case the register panel stays shown, and any exception appears in
    ''' a message box.
    ''' </summary>
    Private Sub ValidateRegister()
        Try
            If pnlRegister.isValid Then
                If pnlRegister.k = "Success" Then
                    ShowMessageBox(LanguageStrings.getLangMessage("Registration is successful. Please log in now to use your voucher code."), LanguageStrings.getLangMessage("Registration successful"), "OK", "")
                    showLogin()
                End If

            End If
        Catch ex As Exception
            ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try
    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' Any failure to start the browser is ignored.
        Try
            Process.Start("https://www.songbox.example")
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' On an accepted voucher, voucherctls(False) hides the code entry and reveals the Download and
    ''' Choose options.
    ''' </summary>
    Private Sub btnSubmitVoucher_Click(sender As Object, e As EventArgs) Handles btnSubmitVoucher.Click
        If isValidVoucher() Then
            lblStatus.Text = LanguageStrings.getLangMessage("All the songs in the songbook are now in your VeldaRa Box account, ready for download to VeldaRa.")
            lblSubmit.Text = LanguageStrings.getLangMessage("Success! Your voucher code has been accepted.") & vbCrLf & "Songbook: " & strSongbookname
            voucherctls(False)
        End If
        Me.Focus()
    End Sub

    ''' <summary>
    ''' True shows the voucher entry controls and hides the download and choose panels. False does
    ''' the reverse.
    ''' </summary>
    Private Sub voucherctls(bVal As Boolean)
        txtVoucher.Visible = bVal
        btnSubmitVoucher.Visible = bVal
        pnlDownloadnow.Visible = Not bVal
        pnlChoose.Visible = Not bVal
        lbldesc.Visible = bVal
    End Sub

    ''' <summary>
    ''' Shows a topmost wait form and disables this form around a blocking web call. DoEvents lets
    ''' the wait form paint before the call starts. Both the success and failure paths close the
    ''' wait form and re-enable the form.
    ''' </summary>
    Private Function isValidVoucher() As Boolean
        Me.Cursor = Cursors.WaitCursor
        Dim retVal As Boolean
        Dim dataResult As String()
        Dim frmWaiting As New frmWait
        frmWaiting.lblwait.Text = LanguageStrings.getLangMessage("Please wait ...")
        frmWaiting.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.Enabled = False
        frmWaiting.TopMost = True
        frmWaiting.StartPosition = FormStartPosition.CenterScreen
        frmWaiting.Show()
        Application.DoEvents()

        Try
            PMService = New PM5WebService.PM5userSoapClient
            ' The Using block disposes the client after this one call. startDownload creates a
            ' fresh client for the download phase.
            Using PMService
                ' Sends gUserID and the typed voucher code. The layout of the returned array is
                ' described just below.
                dataResult = WebCall(Function() PMService.redeemSongbookVoucher(gUserID, "", txtVoucher.Text, "pm5$$232"))
            End Using
            'dataResult(0) is boolean
            'dataResult(1) is boolean if can download
            'dataresult(2) is message if error
            'dataResult(3) is Songbook Name
            'dataResult(4) is Songbook serverID
            frmWaiting.Close()
            Me.Cursor = Cursors.Default
            Me.Enabled = True
            ' The voucher is accepted only when elements 0 and 1 both convert to True and element
            ' 4 is numeric. VB's And evaluates every operand, so a result array with fewer than
            ' five elements throws and is handled by the Catch below.
            If CBool(dataResult(0)) And CBool(dataResult(1)) And IsNumeric(dataResult(4)) Then
                strSongbookname = dataResult(3).ToString
                intSongbookID = CInt(dataResult(4))
                retVal = True
            Else
                ShowMessageBox(dataResult(2).ToString, LanguageStrings.getLangMessage("Error applying voucher"), "OK", "")
                retVal = False
            End If
        Catch ex As Exception
            ' The error path restores the cursor and enabled state just as the success path does,
            ' so the form is never left disabled.
            frmWaiting.Close()
            Me.Cursor = Cursors.Default
            Me.Enabled = True
            ShowMessageBox(LanguageStrings.getLangMessage("Voucher validation has failed with an error:") & vbCrLf &
                           ex.Message & vbCrLf & LanguageStrings.getLangWebMsg("Please check your internet connection and try again later."),
                           LanguageStrings.getLangMessage("Validation failure"), "OK", "")
            retVal = False
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' RunWorkerAsync returns at once, so strMessage here can hold only errors raised by
    ''' startDownload itself. Messages from the worker appear later in the Report dialog.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llDownload.LinkClicked
        gVoucherAction = False
        startDownload()
        If strMessage <> "" Then
            ShowMessageBox(strMessage, LanguageStrings.getLangMessage("Error"), "OK", "")
        End If
    End Sub

    ''' <summary>
    ''' Sets gVoucherAction True and closes with OK without downloading anything.
    ''' </summary>
    Private Sub btnChoose_Click(sender As Object, e As EventArgs) Handles llChoose.LinkClicked
        gVoucherAction = True
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Fetches the song ID list for intSongbookID and starts the worker on it. If the result has no
    ''' tables or no rows, nothing is started, and the voucher panel has already been removed.
    ''' </summary>
    Private Sub startDownload()
        pnlVoucher.Visible = False
        pnlContainer.Controls.Remove(pnlVoucher)
        mbSongUpdated = False
        strMessage = ""
        dsSongbook = New DataSet
        PMService = New PM5WebService.PM5userSoapClient
        Try
            dsSongbook = WebCall(Function() PMService.DownloadVoucherIDs(intSongbookID, gUserID, "pm5$$232"))
            If dsSongbook.Tables.Count > 0 Then
                ' Looking up a missing table by name returns Nothing, which throws here. The outer
                ' Catch then adds that error to strMessage.
                If dsSongbook.Tables("SongbookSongs").Rows.Count > 0 Then
                    Me.Cursor = Cursors.WaitCursor
                    Try
                        intOverwrite = 1
                        drvIndex = 0
                        drvCount = dsSongbook.Tables("SongbookSongs").Rows.Count
                        ' Sets mbUpdating and shows the progress controls before the worker
                        ' starts, so the form cannot be closed mid-run.
                        GoBackgroundWorker(True)
                        lblOperation.Text = ""
                        pbProcess.Value = 0
                        intPerc = 0
                        dblPerc = 0
                        ' drv must point at row 0 before the worker starts, because DoWork
                        ' processes drv first and only then moves it forward.
                        drv = dsSongbook.Tables("SongbookSongs").Rows(drvIndex)
                        mbCancelled = False
                        BackgroundWorker1.RunWorkerAsync(drvCount)

                    Catch ex As Exception
                        ' Only the cursor is restored here; the exception text is not added to
                        ' strMessage.
                        Me.Cursor = Cursors.Default
                    End Try
                End If
            End If
        Catch ex As Exception
            strMessage &= vbCrLf & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' True shows the progress panel and sets mbUpdating. The Cancel button is hidden when only one
    ''' song is downloaded. False hides the progress panel and clears mbUpdating.
    ''' </summary>
    Private Sub GoBackgroundWorker(bVal As Boolean)
        pnlProgess.Visible = bVal
        If bVal Then
            pbProcess.Visible = bVal
            btnCancel.Visible = True
        End If
        If bVal Then
            If drvCount = 1 Then
                btnCancel.Visible = False
            Else
                btnCancel.Visible = True
            End If
        End If
        mbUpdating = bVal

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' mbCancelled records a user cancel for the completion message. CancelAsync raises
        ' CancellationPending, which DoWork, DownloadSongs, DownloadSongs' page loop and
        ' InsertSong all poll.
        mbCancelled = True
        BackgroundWorker1.CancelAsync()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and processes one songbook row per pass. Song-level progress is
    ''' added only when there is more than one song. With 4 songs each pass adds 25, so intPerc
    ''' reads 25, 50, 75 and 100.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim Worker As BackgroundWorker = CType(sender, BackgroundWorker)

        For intDownloads As Integer = 0 To drvCount - 1
            If BackgroundWorker1.CancellationPending Then
                e.Cancel = True
                Exit For
            Else
                DownloadSongs()

                ' With a single song this block is skipped, and intPerc is advanced per image page
                ' inside DownloadSongs instead.
                If drvCount > 1 Then
                    dblPerc += 100 / drvCount
                    intPerc = CInt(dblPerc)
                End If
                If intPerc > 100 Then intPerc = 100
                drvIndex += 1
                ' The guard stops drv from reading past the last row on the final pass.
                If drvIndex < drvCount Then
                    drv = dsSongbook.Tables("SongbookSongs").Rows(drvIndex)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Runs on the UI thread. It shows the current strRTBmessage, adding a notice while a
    ''' cancellation is pending.
    ''' </summary>
    Private Sub BackgroundWorker1_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        pbProcess.Value = e.ProgressPercentage

        If BackgroundWorker1.CancellationPending Then
            lblOperation.Text = strRTBmessage & vbCrLf & vbCrLf & LanguageStrings.getLangMessage("Cancellation pending .. please wait")
        Else
            lblOperation.Text = strRTBmessage
        End If

    End Sub

    ''' <summary>
    ''' Runs once after the loop ends, whether it finished or was cancelled. It flags gRefreshSongs
    ''' if any song was stored, resets the progress UI, and shows the accumulated messages in the
    ''' Report dialog. It then clears the state and closes the form with OK.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Try
            If mbSongUpdated Then
                gRefreshSongs = True
                mbSongUpdated = False
            End If
        Catch ex As Exception

        End Try

        lblOperation.Text = ""
        pbProcess.Value = 0
        GoBackgroundWorker(False)
        Me.Cursor = Cursors.Default
        If mbCancelled Then
            ShowMessageBox(LanguageStrings.getLangMessage("Operation was cancelled"), LanguageStrings.getLangMessage("Stopped"), "OK", "")
        End If
        Report.rtbReport.Text = strMessage
        Report.ShowDialog()
        mbCancelled = False
        strMessage = ""
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Handles the song in drv in these steps: duplicate check, song dataset download, page images
    ''' with optional annotations, chord annotations, link icons, then InsertSong. Each later stage
    ''' runs only while mbImgDownloaded stays True. Outcomes are recorded with AddtoMessage and
    ''' ReportProgress.
    ''' </summary>
    Private Sub DownloadSongs()
        Dim imgPath As String = ""
        Dim retVal As String = ""
        Dim songTitle As String = ""
        Dim songGUID As String = ""
        strRTBmessage = ""

        If BackgroundWorker1.CancellationPending Then
            strRTBmessage = LanguageStrings.getLangString("Download cancelled")
            AddtoMessage()
            ' GoBackgroundWorker touches controls and this code runs on the worker thread, so the
            ' call is marshalled to the UI thread with BeginInvoke.
            Me.BeginInvoke(New MethodInvoker(Sub() GoBackgroundWorker(False)))
            Exit Sub
        Else
            thisSongID = drv("SongID")
            songTitle = drv("DefaultTitle")
            strRTBmessage = LanguageStrings.getLangString("Checking for duplicates: ") & songTitle
            BackgroundWorker1.ReportProgress(intPerc)

            songGUID = drv("SongGUID")
            retVal = ""
            Try
                ' DuplicateSong also stores dupSongID, which InsertSong uses when mbEdit is True.
                If DuplicateSong(songGUID) > 0 Then
                    mbEdit = True
                Else
                    mbEdit = False
                End If
            Catch ex As Exception
                retVal = songTitle & ": " & ex.Message
            End Try
            ' If the duplicate check failed, retVal holds the error and the Else branch records
            ' it. If thisSongID is 0 or less with no error, that branch appends an empty line.
            If retVal = "" And thisSongID > 0 Then
                strRTBmessage = LanguageStrings.getLangString("Downloading") & " " & songTitle
                BackgroundWorker1.ReportProgress(intPerc)
                mbImgDownloaded = True
                Dim dsRTB As DataSet
                Try
                    ' A failed download records "Could not download" and skips this song only.
                    ' DoWork goes on with the next row.
                    dsRTB = PMService.DownloadPubSongsNew(thisSongID, gUserID, "pm5$$232")
                Catch err As Exception
                    strRTBmessage = LanguageStrings.getLangMessage("Could not download ") & songTitle
                    AddtoMessage()
                    BackgroundWorker1.ReportProgress(intPerc)
                    Exit Sub
                End Try
                If BackgroundWorker1.CancellationPending Then
                    strRTBmessage = LanguageStrings.getLangMessage("Cancelled ...")
                    AddtoMessage()
                    BackgroundWorker1.ReportProgress(intPerc)
                    Exit Sub
                End If
                imgPath = ""
                Try
                    ' rowCount gives per-page progress for a single-song download. A missing
                    ' Images table throws into the Catch below and stops the song.
                    Dim rowCount As Integer = dsRTB.Tables("Images").Rows.Count
                    Dim pageCount As Integer = 0
                    If dsRTB.Tables("Images").Rows.Count > 0 Then
                        For Each imgRow As DataRow In dsRTB.Tables("Images").Rows
                            pageCount += 1
                            ' With one song and 3 pages, each page adds 100\3 = 33, so progress
                            ' reaches 99.
                            If drvCount = 1 Then intPerc += 100 \ rowCount
                            ' A cancel seen between pages clears mbImgDownloaded. The check just
                            ' below then leaves the loop, and no insert follows.
                            If BackgroundWorker1.CancellationPending Then
                                strRTBmessage = LanguageStrings.getLangMessage("Download stopped")
                                AddtoMessage()
                                mbImgDownloaded = False
                            Else
                                imgPath = imgRow("ImgPath")
                                strRTBmessage = songTitle & LanguageStrings.getLangMessage(" - downloading Page ") & pageCount.ToString
                                BackgroundWorker1.ReportProgress(intPerc)
                                mbImgDownloaded = DownloadFile(imgPath)
                            End If
                            If Not mbImgDownloaded Then Exit For
                            ' A page may carry an annotation file, which is stored under the
                            ' Annotations subfolder of picFolder.
                            If Not imgRow.IsNull("ImgAnnotation") Then
                                imgPath = imgRow("ImgAnnotation")
                                If Not imgPath = String.Empty Then
                                    mbImgDownloaded = DownloadFile("Annotations\" & imgPath)
                                    If Not mbImgDownloaded Then Exit For
                                End If
                            End If
                        Next

                    End If
                Catch ex As Exception
                    strRTBmessage = "Error downloading: Annotations\" & imgPath
                    AddtoMessage()
                    mbImgDownloaded = False
                End Try

                ' Chord annotations are fetched only when every page succeeded. Exceptions in this
                ' block are ignored, so mbImgDownloaded keeps whatever the last DownloadFile
                ' returned.
                If mbImgDownloaded Then
                    Try
                        If dsRTB.Tables("ChordAnnots").Rows.Count > 0 Then
                            imgPath = ""

                            For Each imgRow As DataRow In dsRTB.Tables("ChordAnnots").Rows
                                imgPath = imgRow("pageAnnotation")
                                mbImgDownloaded = DownloadFile("Annotations\" & imgPath)
                                If Not mbImgDownloaded Then Exit For
                            Next
                        End If
                    Catch ex As Exception

                    End Try
                Else
                    BackgroundWorker1.ReportProgress(intPerc)
                End If

                ' Icons are handled before InsertSong so that missingIconGUIDs is ready for
                ' UpdateSongLinks. Icon errors are ignored and do not stop the insert.
                If mbImgDownloaded Then
                    Try
                        missingIconGUIDs = ""
                        If dsRTB.Tables("SongLinks").Rows.Count > 0 Then
                            missingIconGUIDs = downloadIcons(dsRTB.Tables("SongLinks"))
                        End If

                    Catch ex As Exception

                    End Try

                    Try
                        If dsRTB.Tables("Song").Rows.Count > 0 Then
                            Dim drRTB As DataRow = dsRTB.Tables("Song").Rows(0)

                            ' InsertSong picks update or insert from mbEdit and dupSongID. On
                            ' failure its errmessage is shown with the title.
                            If InsertSong(drRTB, dsRTB, gUserID) Then
                                If mbEdit Then
                                    strRTBmessage = LanguageStrings.getLangMessage("Song updated: ") & drRTB("DefaultTitle")
                                Else
                                    strRTBmessage = LanguageStrings.getLangMessage("Song added: ") & drRTB("DefaultTitle")
                                End If
                                mbSongUpdated = True
                                lastUpdateSong = drRTB("DefaultTitle")

                            Else
                                strRTBmessage = errmessage & ": " & drRTB("DefaultTitle")
                            End If
                        Else
                            ' The download returned no Song row, so nothing is stored for this
                            ' song.
                            strRTBmessage = LanguageStrings.getLangMessage("Could not download ") & songTitle
                        End If
                    Catch ex As Exception
                        strRTBmessage = LanguageStrings.getLangWebMsg("Error encountered - check your internet connection")
                    End Try
                    AddtoMessage()
                    BackgroundWorker1.ReportProgress(intPerc)
                End If
            Else
                strRTBmessage = retVal
                AddtoMessage()
                BackgroundWorker1.ReportProgress(intPerc)
            End If
        End If

    End Sub

    ''' <summary>
    ''' The first message is stored without a leading line break; later ones are appended after
    ''' CRLF.
    ''' </summary>
    Private Sub AddtoMessage()
        If strMessage = "" Then
            strMessage = strRTBmessage
        Else
            strMessage &= vbCrLf & strRTBmessage
        End If
    End Sub

    Private Function InsertSong(ByVal dr As DataRow, ByVal ds As DataSet, ByVal intUserID As Integer) As Boolean
        Dim rowcount As Integer
        Dim songID As Integer = 0
        mbSuccess = False
        Using vdb5Conn As VistaDBConnection = New VistaDBConnection(dbConnections.curConString)
            Try
                vdb5Conn.Open()
                Dim CommandVistaDB As VistaDBCommand = vdb5Conn.CreateCommand
                Dim SongTransaction As VistaDBTransaction = vdb5Conn.BeginTransaction
                Try
                    If mbEdit Then
                        With CommandVistaDB
                            .CommandText = "UpdateSong"
                            .CommandType = CommandType.StoredProcedure
                            .Transaction = SongTransaction
                            .Parameters.Clear()
                            .Parameters.Add("@SongID", VistaDBType.Int)
                            ' addAllparams adds the shared parameter set, and setparams fills it
                            ' from dr. If addAllparams fails, its error is shown and mbSuccess
                            ' stays False.
                            mbSuccess = dbConnections.addAllparams(CommandVistaDB)
                            If mbSuccess Then
                                .Parameters("@SongID").Value = dupSongID
                                setparams(CommandVistaDB, dr)
                                Try
                                    rowcount = .ExecuteNonQuery
                                Catch ex As Exception
                                    rowcount = 0
                                End Try

                                ' When the update affected no rows or threw, the SQL from
                                ' dbConnections.setUpdateSongSP is run on this connection. The
                                ' update is then executed once more.
                                If rowcount = 0 Then
                                    Dim CommandVistaDBSP As VistaDBCommand = New VistaDBCommand(dbConnections.setUpdateSongSP(), vdb5Conn)
                                    CommandVistaDBSP.ExecuteNonQuery()
                                    rowcount = .ExecuteNonQuery
                                End If
                            Else
                                gMsgResult = ShowMessageBox(dbConnections.ErrorMessage, LanguageStrings.getLangMessage("Error"), "OK", "")
                            End If
                        End With
                    Else
                        With CommandVistaDB
                            .CommandText = "AddSong"
                            .CommandType = CommandType.StoredProcedure
                            .Transaction = SongTransaction
                            .Parameters.Clear()
                            mbSuccess = dbConnections.addAllparams(CommandVistaDB)
                            ' @CreateDate and @Identity are added whatever addAllparams returned.
                            ' @Identity becomes an output parameter only when the other parameters
                            ' were added.
                            .Parameters.Add("@CreateDate", VistaDBType.DateTime)
                            .Parameters("@CreateDate").Value = dr("CreateDate")
                            .Parameters.Add("@Identity", VistaDBType.Int)
                            If mbSuccess Then
                                .Parameters("@Identity").Direction = ParameterDirection.Output
                                setparams(CommandVistaDB, dr)

                            Else
                                gMsgResult = ShowMessageBox(dbConnections.ErrorMessage, LanguageStrings.getLangMessage("Error"), "OK", "")
                            End If
                        End With
                    End If

                    ' A pending cancel clears mbSuccess here, so the AddSong insert below is never
                    ' executed.
                    checkCancellation()

                    If mbSuccess Then
                        ' The update already ran above; only the insert executes at this point.
                        If Not mbEdit Then
                            rowcount = CommandVistaDB.ExecuteNonQuery
                        End If
                        ' For an update, rowcount is replaced below by the total number of child
                        ' rows deleted.
                        If rowcount = 1 Then
                            ' Anything other than exactly one affected row from UpdateSong or
                            ' AddSong is treated as failure, which leads to a rollback.
                            If mbEdit Then
                                songID = dupSongID
                                errmessage = "Updated song"
                                Dim CommandVistaDBSP As VistaDBCommand = New VistaDBCommand
                                With CommandVistaDBSP
                                    .Connection = vdb5Conn
                                    .CommandType = CommandType.Text
                                    .Transaction = SongTransaction
                                    ' All child rows of the existing song are deleted so the
                                    ' helpers below rebuild them only from the downloaded dataset.
                                    ' dupSongID is an Integer, so the concatenation adds only
                                    ' digits.
                                    .CommandText = "Delete from AuthorLink where SongID = " & dupSongID &
                                                   "; Delete from BibleLink where SongID = " & dupSongID &
                                                   "; Delete from TopicLink where SongID = " & dupSongID &
                                                   "; Delete from SongImages where SongID = " & dupSongID &
                                                   "; Delete from SongChordAnnots where SongID = " & dupSongID &
                                                   "; Delete from SongBook where SongID = " & dupSongID &
                                                   "; Delete from SongLinks where songID = " & dupSongID &
                                                   "; Delete from SongChordLines where songID = " & dupSongID &
                                                   "; Delete from SongTitles where SongID = " & dupSongID & ";"

                                    rowcount = .ExecuteNonQuery
                                End With
                            Else
                                ' The new local SongID comes from the @Identity output parameter
                                ' of AddSong.
                                songID = CommandVistaDB.Parameters("@Identity").Value
                                errmessage = "Inserted song"
                            End If
                        Else
                            mbSuccess = False
                            errmessage = "Song Failed"
                        End If
                        If mbSuccess Then
                            ' errmessage is replaced by each helper's result. After all stages
                            ' succeed it ends as an empty string.
                            errmessage = VistaDBConn.UpdateTitles(CommandVistaDB, songID, ds)
                            If errmessage <> "" Then
                                mbSuccess = False
                            Else
                                checkCancellation()
                            End If

                            If mbSuccess Then
                                ' curMusicKey was set by setparams during the parameter step
                                ' above.
                                errmessage = VistaDBConn.UpdateImages(CommandVistaDB, songID, ds, curMusicKey, CommandVistaDB)
                                If errmessage <> "" Then
                                    mbSuccess = False
                                Else
                                    checkCancellation()
                                End If
                            End If

                            If mbSuccess Then
                                errmessage = VistaDBConn.UpdateTopics(CommandVistaDB, songID, ds)
                                If errmessage <> "" Then
                                    mbSuccess = False
                                Else
                                    checkCancellation()
                                End If
                            End If

                            If mbSuccess Then
                                errmessage = VistaDBConn.UpdateAuthors(CommandVistaDB, songID, ds)
                                If errmessage <> "" Then
                                    mbSuccess = False
                                Else
                                    checkCancellation()
                                End If
                            End If

                            If mbSuccess Then
                                errmessage = VistaDBConn.UpdateBible(CommandVistaDB, songID, ds)
                                If errmessage <> "" Then
                                    mbSuccess = False
                                Else
                                    checkCancellation()
                                End If
                            End If

                            If mbSuccess Then
                                ' Passes the GUIDs of icons that downloadIcons could not add
                                ' locally.
                                errmessage = VistaDBConn.UpdateSongLinks(CommandVistaDB, songID, ds, missingIconGUIDs)
                                If errmessage <> "" Then
                                    mbSuccess = False
                                Else
                                    checkCancellation()
                                End If
                            End If
                        End If
                    Else
                        mbSuccess = False
                        ' When the failure came from a pending cancel, errmessage keeps the
                        ' "Download stopped" text from checkCancellation. Otherwise it becomes
                        ' "Cannot set parameters".
                        If Not BackgroundWorker1.CancellationPending Then errmessage = "Cannot set parameters"
                    End If
                    If mbSuccess Then
                        SongTransaction.Commit()
                    Else
                        SongTransaction.Rollback()
                    End If

                Catch ex As Exception
                    ' Any exception after BeginTransaction rolls back everything written for this
                    ' song.
                    mbSuccess = False
                    errmessage = "Song Failed - " & ex.Message
                    SongTransaction.Rollback()
                End Try

            Catch ex As Exception
                ' Reached when opening the connection or starting the transaction fails. mbSuccess
                ' stays False.
                errmessage = "Song Failed - " & ex.Message
            End Try

            vdb5Conn.Close()
        End Using

        Return mbSuccess
    End Function

    ''' <summary>
    ''' Called between InsertSong stages. A pending cancel clears mbSuccess and sets errmessage,
    ''' which stops the remaining stages and leads to a rollback.
    ''' </summary>
    Private Sub checkCancellation()
        If BackgroundWorker1.CancellationPending Then
            errmessage = LanguageStrings.getLangMessage("Download stopped")
            BackgroundWorker1.ReportProgress(intPerc)
            mbSuccess = False
        End If
    End Sub

    ''' <summary>
    ''' Returns the local SongID of the first Songs row with this GUID, or 0 when none is found or
    ''' the query throws. Open is outside the Try, so a connection failure reaches DownloadSongs,
    ''' which records it as retVal.
    ''' </summary>
    Private Function DuplicateSong(ByVal strGUID As String) As Integer
        dupSongID = 0
        Using vdb5conn As New VistaDBConnection(dbConnections.curConString)
            vdb5conn.Open()
            Try
                Dim da As VistaDBDataAdapter = New VistaDBDataAdapter("Select songID from Songs where songGUID = @songGUID", vdb5conn)
                da.SelectCommand.Parameters.AddWithValue("@songGUID", strGUID)
                Dim ds As DataSet = New DataSet
                da.Fill(ds)

                If ds.Tables(0).Rows.Count > 0 Then
                    Dim drSong As DataRow = ds.Tables(0).Rows(0)
                    dupSongID = drSong("SongID")
                End If
                da.Dispose()
            Catch ex As Exception

            End Try
            vdb5conn.Close()
        End Using

        Return dupSongID
    End Function

    ''' <summary>
    ''' Both paths are resolved with GetFullPath, and the result must start with picFolder plus a
    ''' trailing separator. A path such as "Annotations\..\..\x.png" resolves outside the folder and
    ''' returns False. Paths that make GetFullPath throw also return False.
    ''' </summary>
    Private Function IsInPicFolder(ByVal strPath As String) As Boolean
        Try
            Dim baseDir As String = Path.GetFullPath(picFolder & "\")
            Dim fullPath As String = Path.GetFullPath(picFolder & "\" & strPath)
            Return fullPath.StartsWith(baseDir, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fetches a file from the service and saves it under picFolder, creating subfolders as needed.
    ''' An existing file is left untouched and counts as success. The bytes are still fetched before
    ''' that check.
    ''' </summary>
    Private Function DownloadFile(ByVal strPath As String) As Boolean
        Try
            If Not IsInPicFolder(strPath) Then
                strRTBmessage = "Invalid file path: " & strPath
                AddtoMessage()
                BackgroundWorker1.ReportProgress(intPerc)
                Return False
            End If
            ' The server path is the relative path with a leading backslash.
            Dim mybuf As Byte() = PMService.DownloadPubFile("\" & strPath, gUserID, "pm5$$232")
            If mybuf Is Nothing Then
                strRTBmessage = "Could not find " & strPath & " on server"
                AddtoMessage()
                BackgroundWorker1.ReportProgress(intPerc)
                Return False
            End If
            Dim strName As String = Path.GetFileName(strPath)
            ' For "Annotations\a.png", strName is "a.png" and Mid takes the first 12 characters,
            ' "Annotations\". That folder under picFolder is created if absent.
            If strName <> strPath Then

                If Not My.Computer.FileSystem.DirectoryExists(picFolder & "\" & Mid(strPath, 1, strPath.Length - strName.Length)) Then
                    My.Computer.FileSystem.CreateDirectory(picFolder & "\" & Mid(strPath, 1, strPath.Length - strName.Length))
                End If
            End If

            If Not My.Computer.FileSystem.FileExists(picFolder & "\" & strPath) Then
                Dim mystrm As FileStream = New FileStream(picFolder & "\" & strPath, System.IO.FileMode.Create)
                Dim memstream As MemoryStream = New MemoryStream(mybuf)

                Try
                    memstream.WriteTo(mystrm)
                    memstream.Close()
                    mystrm.Close()
                Catch
                    Try
                        mystrm.Dispose()
                    Catch
                    End Try
                    ' The partly written file is deleted so a later run does not treat it as
                    ' already present. Rethrow sends control to the outer Catch, which returns
                    ' False.
                    File.Delete(picFolder & "\" & strPath)
                    Throw
                End Try
                mystrm.Dispose()
                Return True
            Else
                ' This notice is only displayed through progress; it is not added to strMessage.
                strRTBmessage = strPath & LanguageStrings.getLangMessage(" - duplicate image not replaced")
                BackgroundWorker1.ReportProgress(intPerc)
                Return True
            End If
        Catch err As Exception
            strRTBmessage = LanguageStrings.getLangWebMsg("Error encountered - check your internet connection")
            AddtoMessage()
            BackgroundWorker1.ReportProgress(intPerc)
            mbImgDownloaded = False
            Application.DoEvents()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Each SongLinks row's iconGUID is checked against LinkIcons, and GUIDs not found locally are
    ''' collected. They are then requested from the service in one call and inserted through
    ''' LinkIcon.spLinkIconUpdated. Returns the comma-separated GUIDs whose insert returned False or
    ''' threw. If the service returns no rows, all requested GUIDs are returned.
    ''' </summary>
    Private Function downloadIcons(ByVal dt As DataTable) As String
        Dim iconGUID As String = ""
        Dim iconsdone As String = ""
        Dim iconsAdded As String = ""

        Using VistaConnection As New VistaDBConnection(dbConnections.curConString)
            Try
                VistaConnection.Open()
                Dim vdbCommand As VistaDBCommand = VistaConnection.CreateCommand()
                vdbCommand.CommandType = CommandType.Text
                missingIconGUIDs = ""
                For Each dr As DataRow In dt.Rows
                    iconGUID = dr("iconGUID")
                    vdbCommand.CommandText = "Select count(iconID) from LinkIcons where iconGUID = @iconGUID"
                    vdbCommand.Parameters.Clear()
                    vdbCommand.Parameters.AddWithValue("@iconGUID", iconGUID)
                    ' ExecuteScalar's count passes through ToString and is converted back to
                    ' Integer.
                    Dim icondouble As Integer = vdbCommand.ExecuteScalar.ToString
                    If icondouble = 0 Then
                        ' A GUID that appears in several SongLinks rows and is missing locally is
                        ' added once per row.
                        If iconsdone = "" Then
                            iconsdone = iconGUID
                        Else
                            iconsdone &= "," & iconGUID
                        End If
                    End If
                    'get all the icons that do not exist
                Next

                If iconsdone <> "" Then
                    Try
                        ' The comma list becomes a quoted list form, so "g1,g2" is sent as
                        ' "g1','g2".
                        Dim icondbSet As DataSet = PMService.DownloadPubIcons((Replace(iconsdone, ",", "','")), "pm5$$232")
                        If icondbSet.Tables("LinkIcons").Rows.Count > 0 Then
                            For Each drIcon As DataRow In icondbSet.Tables("LinkIcons").Rows
                                Dim linkicon As New LinkIcon
                                linkicon.iconID = 0
                                ' Icon columns are read by position: 0, then GUID at 1, name at 2,
                                ' URL at 3 and the assign flag at 4.
                                linkicon.al = drIcon(0)
                                linkicon.iconGUID = drIcon(1)
                                linkicon.canAssignIcon = drIcon(4)
                                linkicon.DefaultName = drIcon(2)
                                linkicon.DefaultURL = drIcon(3)
                                Try
                                    Dim retval As Boolean = linkicon.spLinkIconUpdated("insert")
                                    If retval = False Then
                                        If iconsAdded = "" Then
                                            iconsAdded = drIcon(1)
                                        Else
                                            iconsAdded &= "," & drIcon(1)
                                        End If
                                    End If
                                Catch ex As Exception
                                    If iconsAdded = "" Then
                                        iconsAdded = drIcon(1)
                                    Else
                                        iconsAdded &= "," & drIcon(1)
                                    End If
                                End Try
                            Next
                        Else
                            iconsAdded = iconsdone
                        End If
                    Catch ex As Exception

                    End Try
                End If
            Catch ex As Exception

            End Try
            VistaConnection.Close()
        End Using

        Return iconsAdded
    End Function

    ''' <summary>
    ''' Copies the downloaded Song row into the stored procedure parameters, filling defaults for
    ''' nulls: Tempo 120, Measure 4, empty strings for the text fields, and the user's EuroInd for
    ''' Language. mbSuccess becomes True only if every assignment succeeds; any exception clears it
    ''' and stores the message.
    ''' </summary>
    Private Sub setparams(ByVal commd As VistaDBCommand, ByVal dr As DataRow)
        Try
            With commd
                ' Plain text of SongFile, used both for the DefaultDisplay choice and as the
                ' ChordSheet fallback.
                Dim strText As String = ConvertRtfToText(dr("SongFile"))
                .Parameters("@Melody").Value = dr("Melody")
                .Parameters("@SongKey").Value = dr("SongKey")
                .Parameters("@Minor").Value = CBool(dr("Minor"))
                .Parameters("@UseImage").Value = CBool(dr("UseImage"))
                .Parameters("@SongFile").Value = ConverttoRtf(dr("SongFile"))
                .Parameters("@AudioPath").Value = dr("AudioPath")
                .Parameters("@Notes").Value = dr("Notes")
                .Parameters("@FSize").Value = dr("FSize")
                .Parameters("@ImgToPage").Value = dr("ImgToPage")
                .Parameters("@DefaultTitle").Value = dr("DefaultTitle")
                If dr.IsNull("Tempo") Then
                    .Parameters("@Tempo").Value = 120
                Else
                    .Parameters("@Tempo").Value = dr("Tempo")
                End If
                If dr.IsNull("Measure") Then
                    .Parameters("@Measure").Value = 4
                Else
                    .Parameters("@Measure").Value = dr("Measure")
                End If
                .Parameters("@FirstLine").Value = dr("FirstLine")
                If dr.IsNull("Author") Then
                    .Parameters("@Author").Value = ""
                Else
                    .Parameters("@Author").Value = dr("Author")
                End If
                .Parameters("@CopyrightInfo").Value = dr("Copyrightinfo")
                If dr.IsNull("LyricsFile") Then
                    .Parameters("@LyricsFile").Value = ""
                Else
                    .Parameters("@LyricsFile").Value = ConverttoRtf(dr("LyricsFile"))
                End If
                .Parameters("@keyFlat").Value = CBool(dr("keyFlat"))
                .Parameters("@SongType").Value = dr("SongType")
                ' Display mode 0 forces display 0 when the song has text. Mode 1 forces display 1
                ' when ppsMusic is positive. Otherwise the row's own DefaultDisplay is kept.
                If CurrentUser.DisplayMode = 0 And Trim(strText) <> "" Then
                    .Parameters("@DefaultDisplay").Value = 0
                ElseIf CurrentUser.DisplayMode = 1 And CInt(dr("ppsMusic")) > 0 Then
                    .Parameters("@DefaultDisplay").Value = 1
                Else
                    .Parameters("@DefaultDisplay").Value = dr("DefaultDisplay")
                End If
                .Parameters("@CapoKey").Value = dr("CapoKey")
                .Parameters("@DisplayCapo").Value = CBool(dr("DisplayCapo"))
                If dr.IsNull("TopicList") Then
                    .Parameters("@TopicList").Value = ""
                Else
                    .Parameters("@TopicList").Value = dr("TopicList")
                End If
                If dr.IsNull("Bibleref") Then
                    .Parameters("@Bibleref").Value = ""
                Else
                    .Parameters("@Bibleref").Value = dr("Bibleref")
                End If
                .Parameters("@SBSong").Value = 1
                .Parameters("@songGUID").Value = dr("songGUID")
                .Parameters("@publisherID").Value = dr("publisherID")
                .Parameters("@PMBoxID").Value = thisSongID
                .Parameters("@MaintDate").Value = dr("MaintDate")
                If dr.IsNull("ChordSheet") Then
                    .Parameters("@ChordSheet").Value = strText
                Else
                    .Parameters("@ChordSheet").Value = dr("ChordSheet")
                End If
                If dr.IsNull("LyricsText") Then
                    .Parameters("@LyricsText").Value = ConvertRtfToText(dr("LyricsFile"))
                Else
                    .Parameters("@LyricsText").Value = dr("LyricsText")
                End If
                If dr.IsNull("CCLINumber") Then
                    .Parameters("@CCLINumber").Value = ""
                Else
                    .Parameters("@CCLINumber").Value = dr("CCLINumber")
                End If
                If dr.IsNull("Language") Then
                    .Parameters("@Language").Value = CurrentUser.EuroInd
                Else
                    .Parameters("@Language").Value = dr("Language")
                End If
                .Parameters("@DisplayHorizontal").Value = CBool(dr("DisplayHorizontal"))
                ' These are read as Integers, so a null in any of the three throws and ends in the
                ' Catch.
                Dim ppsChords As Integer = dr("ppsChords")
                Dim ppsMusic As Integer = dr("ppsMusic")
                Dim ppsBoth As Integer = dr("ppsBoth")
                ' ImgToPage packs three page counts when ppsChords, ppsMusic and ppsBoth all
                ' arrive as zero. For example, 120305 gives ppsBoth 120305\10000-10 = 2 and leaves
                ' 305, then ppsChords 3 and ppsMusic 5. 20305 gives the same 2, 3 and 5 without
                ' the 100000 offset. A value below 10000 sets ppsBoth to 0, and a remainder below
                ' 100 sets ppsChords to 1 and passes the whole remainder to ppsMusic.
                If ppsChords = 0 And ppsMusic = 0 And ppsBoth = 0 Then
                    Dim int6 As Integer = dr("ImgToPage")
                    If int6 >= 10000 Then
                        If int6 >= 100000 Then
                            ppsBoth = int6 \ 10000 - 10
                            int6 = int6 - 100000 - (10000 * ppsBoth)
                        Else
                            ppsBoth = int6 \ 10000
                            int6 = int6 - (10000 * ppsBoth)
                        End If
                    Else
                        ppsBoth = 0
                    End If
                    If int6 >= 100 Then
                        ppsChords = int6 \ 100
                        int6 = int6 - (100 * ppsChords)
                    Else
                        ppsChords = 1
                    End If
                    ppsMusic = int6
                End If
                .Parameters("@ppsBoth").Value = ppsBoth
                .Parameters("@ppsChords").Value = ppsChords
                .Parameters("@ppsMusic").Value = ppsMusic
                ' Checked again after decoding, since ppsMusic may now come from ImgToPage.
                If CurrentUser.DisplayMode = 1 And ppsMusic > 0 Then .Parameters("@DefaultDisplay").Value = 1
                If dr.IsNull("musicKey") Then
                    curMusicKey = dr("SongKey")
                Else
                    curMusicKey = dr("musicKey")
                End If
                .Parameters("@musicKey").Value = curMusicKey
                ' songnumber, disableprint and disableupload may be absent from the row. Missing
                ' columns default to an empty string or 0.
                If VistaDBConn.columnexists("songnumber", dr) Then
                    .Parameters("@songnumber").Value = dr("songnumber")
                Else
                    .Parameters("@songnumber").Value = ""
                End If

                If VistaDBConn.columnexists("disableprint", dr) Then
                    If dr.IsNull("disableprint") Then
                        .Parameters("@disableprint").Value = 0
                    Else
                        .Parameters("@disableprint").Value = CBool(dr("disableprint"))
                    End If
                Else
                    .Parameters("@disableprint").Value = 0
                End If

                If VistaDBConn.columnexists("disableupload", dr) Then
                    If dr.IsNull("disableupload") Then
                        .Parameters("@disableupload").Value = 0
                    Else
                        .Parameters("@disableupload").Value = CBool(dr("disableupload"))
                    End If
                Else
                    .Parameters("@disableupload").Value = 0
                End If


            End With

            mbSuccess = True
        Catch ex As Exception
            mbSuccess = False
            errmessage = ex.Message
        End Try
    End Sub

End Class
