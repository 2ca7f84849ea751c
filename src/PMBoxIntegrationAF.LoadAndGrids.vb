' Loads and styles the form's controls, handles login, and fills four grids: local songs and
' playlists from a VistaDB database, and Box songs and playlists from PMService web calls. Each
' song grid gets an extra "Image" status column. For each row, CompareGrids is given that row, the
' other song grid, the "songGUID" key and a filter. checkVisible, or checkBoxImg/checkPCimg from
' the toolbar buttons, then decides whether the row is visible, and the visible count goes to the
' grid's total label. loggedIn calls fillBox before fillBoxPL and skips the playlist fill when
' fillBox sets mbConnectionError. UploadPlaylist passes its status to the other steps through
' strRTBmessage.
Imports Syncfusion.Windows.Forms.Tools
Imports System.Data.SqlClient
Imports GdPicture14
Imports System.Security.Policy
Imports Syncfusion.Styles
Imports System.Drawing.Imaging
Imports System.ComponentModel
Imports Syncfusion.Windows.Forms.Cells
Imports VistaDB.Provider
Imports System.Threading
Imports System.Data.Common

Partial Public Class PMBoxIntegrationAF
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Styles the form from CurrentUser's colours and resets both grid filters and the options
    ''' label to their defaults. It draws the storage bar empty, keeps web controls disabled until
    ''' login, and creates a hidden, non-wrapping rich text box.
    ''' </summary>
    Private Sub PMBoxIntegrationAF_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'To set the tablelayoutlpanel not onbly the first column width depends on the text
        AFmodule.settablelayout(Me.tlpHeader, 1.0)
        AFmodule.settablelayout(Me.tlpBottom, 1.0)
        AFmodule.settablelayout(Me.tlpSongs, 1.0)
        AFmodule.settablelayout(Me.tlpProgress, 1.0)
        AFmodule.settablelayout(Me.tlpLog, 1.0)
        AFmodule.settablelayout(Me.tlpAccount, 1.0)
        AFmodule.settablelayout(Me.TableLayoutPanel1, 1.0)
        AFmodule.settablelayout(Me.TableLayoutPanel2, 1.0)
        AFmodule.settablelayout(Me.TableLayoutPanel3, 1.0)
        AFmodule.settablelayout(Me.TableLayoutPanel4, 1.0)

        'To shorten the labels
        AFmodule.settoolstrip(Me.ToolStrip1)
        AFmodule.settoolstrip(Me.tsBox)
        AFmodule.settoolstrip(Me.tsPC)


        'To set the colours for the controls on the form

        Me.lbluserName.ForeColor = AFmodule.CurrentUser.controlForeColour
        ' Tab pages 0 and 1 are indexed directly, so each tab control must have at least two pages
        ' or Load throws.
        With tcLocal
            .ActiveTabColor = AFmodule.CurrentUser.controlBackColour
            .TabPages(0).TabForeColor = AFmodule.CurrentUser.controlForeColour
            .TabPages(1).TabForeColor = AFmodule.CurrentUser.controlForeColour
        End With
        With tcBox
            .ActiveTabColor = AFmodule.CurrentUser.controlBackColour
            .TabPages(0).TabForeColor = AFmodule.CurrentUser.controlForeColour
            .TabPages(1).TabForeColor = AFmodule.CurrentUser.controlForeColour
        End With
        ' RowTemplate styles apply to rows created afterwards, so they are set here before any
        ' grid is filled.
        dgvBoxPL.RowTemplate.DefaultCellStyle.BackColor = AFmodule.CurrentUser.controlBackColour
        dgvBoxPL.ColumnHeadersDefaultCellStyle.BackColor = AFmodule.CurrentUser.mainBackColour
        dgvLocal.RowTemplate.DefaultCellStyle.BackColor = AFmodule.CurrentUser.controlBackColour
        dgvLocal.ColumnHeadersDefaultCellStyle.BackColor = AFmodule.CurrentUser.mainBackColour
        dgvLocalPL.RowTemplate.DefaultCellStyle.BackColor = AFmodule.CurrentUser.controlBackColour
        dgvLocalPL.ColumnHeadersDefaultCellStyle.BackColor = AFmodule.CurrentUser.mainBackColour
        dgvPMBox.RowTemplate.DefaultCellStyle.BackColor = AFmodule.CurrentUser.controlBackColour
        dgvPMBox.ColumnHeadersDefaultCellStyle.BackColor = AFmodule.CurrentUser.mainBackColour
        Me.popupFilter.Visible = False

        ' Both grid filters start at 0, and every fill passes that value to CompareGrids and
        ' checkVisible until it is changed.
        intOptions = 0
        Me.lblOptions.Text = "Do not overwrite"
        mdlBox.intBoxFilter = 0
        mdlBox.intPCFilter = 0

        ' The storage bar is two labels side by side: with lblUsed at width 0, lblRemain fills the
        ' whole panel, so the bar shows nothing used before login.
        Me.lblUsed.Width = 0
        Me.lblRemain.Width = Me.flpProgess.Width
        Me.lblUsed.Height = Me.flpProgess.Height
        Me.lblRemain.Height = Me.flpProgess.Height
        Me.Text = "My VeldaRa Box"

        ' Web controls stay disabled until loggedIn enables them; Login disables them again when
        ' its dialog is not confirmed.
        Call enableWebctls(False)
        btnLog.Visible = True
        rtbHidden = New RichTextBoxPrintCtrl
        With rtbHidden
            .Visible = False
            .WordWrap = False
            .Width = 5000
            .Height = 2000
        End With
        ' Lets pending paint messages run so the styled form appears before anything else happens.
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Shows the login dialog modally, owned by this form. An OK result runs loggedIn, and any
    ''' other result disables the web controls. The Using block disposes the dialog only after its
    ''' result has been read.
    ''' </summary>
    Private Sub Login()
        Using frm As New LoginForm1
            frm.Owner = Me
            frm.ShowDialog()
            If frm.DialogResult = Windows.Forms.DialogResult.OK Then
                Application.DoEvents()
                Call loggedIn()
            Else
                Call enableWebctls(False)
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Clears the account labels, enables web controls and shows the upgrade button unless the user
    ''' type is "Publisher" or "Power User". It then shows the progress panel while the Box song
    ''' list loads, followed by the Box playlists. Finally it relabels the login button and fetches
    ''' the icon GUIDs.
    ''' </summary>
    Public Sub loggedIn()
        Me.lblStorage.Text = ""
        Me.lbluserName.Text = ""
        Me.lblUserAccount.Text = ""
        Call enableWebctls(True)
        ' Example: a "Registered" user falls to Case Else and sees the upgrade button; a
        ' "Publisher" does not.
        Select Case mdlBox.gUserType
            Case "Publisher", "Power User"
                btnupgrade.Visible = False
            Case Else
                btnupgrade.Visible = True
        End Select
        Me.lblUsed.Text = ""

        ' Both bar labels are made one pixel shorter than the panel here, while Load set them to
        ' its full height.
        Me.lblUsed.Height = Me.flpProgess.Height - 1

        Me.lblRemain.Height = Me.flpProgess.Height - 1
        Me.Text = "My VeldaRa Box - " & gUserName

        pnlProgess.Visible = True
        Me.lblOperation.Text = LanguageStrings.getLangMessage("Loading song list from VeldaRa Box ...")
        btnCancel.Visible = False
        pbProcess.Visible = False
        ' Lets the progress panel and its message paint before the blocking web calls in fillBox.
        System.Windows.Forms.Application.DoEvents()
        ' Only fillBox's catch sets this flag, so it must be reset here before each load.
        mbConnectionError = False
        fillBox()
        ' After a failed song fetch the playlist call is not attempted, so the user gets one error
        ' message instead of two.
        If mbConnectionError = False Then
            fillBoxPL()
        End If
        Me.Cursor = Cursors.Default

        pnlProgess.Visible = False
        btnLogin.Text = "Log out"
        ' Icon GUID failures never reach the user; getServerLinkIcons already falls back to an
        ' empty string.
        Try
            getServerLinkIcons()
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Fetches the GUIDs of icons already on the server as one string through WebCall; any failure
    ''' leaves it empty. The list of icons not uploaded is cleared on every call.
    ''' </summary>
    Private Sub getServerLinkIcons()
        Try
            uploadedIconGUIDs = WebCall(Function() PMService.getExistingIconGUIDS("YOUR_SERVICE_KEY"))
        Catch ex As Exception
            uploadedIconGUIDs = ""
        End Try


        notUploadedIconGuids = ""

    End Sub

    ''' <summary>
    ''' Rebuilds dsLocal from the Songs table ordered by title and rebinds dgvLocal through its
    ''' DefaultView. It then adds the status image column, sets each row's status and visibility,
    ''' greys rows flagged disableupload, and counts the visible rows.
    ''' </summary>
    Public Sub fillLocal()  'fill the local dataset, datagridviews and comboboxes
        Me.Cursor = Cursors.WaitCursor
        Try
            dsLocal = New System.Data.DataSet
            ' Database errors such as an exclusive lock are passed on to the outer catch, which
            ' shows their message.
            Using cn As New VistaDBConnection(AFmodule.dbConnections.curConString)
                cn.Open()
                ' MaintDate falls back to CreateDate, so a song never saved after creation still
                ' shows a Modified date, e.g. CreateDate X with a null MaintDate shows X.
                Dim dataAdapter = New VistaDBDataAdapter("Select SongID, defaultTitle, songGUID, CreateDate, CASE WHEN MaintDate is null then CreateDate ELSE MaintDate END as MaintDate, Author, disableupload from Songs order by DefaultTitle", cn)
                dataAdapter.Fill(dsLocal)
                cn.Close()
            End Using

            With dgvLocal 'Local PC
                ' Clearing columns first removes the status column from the previous fill, so it
                ' is added once per fill.
                .Columns.Clear()
                Application.DoEvents()

                .DataSource = dsLocal.Tables(0).DefaultView

                ' The image column is not in the query, so it is added after binding and frozen at
                ' display position 0 to stay visible while scrolling.
                Dim colImage As DataGridViewImageColumn = New DataGridViewImageColumn(False)
                colImage.Name = "Image"
                .Columns.Add(colImage)
                .Columns("Image").DisplayIndex = 0
                .Columns("Image").HeaderText = "Status"
                .Columns("Image").Frozen = True
                .Columns("SongID").Visible = False
                .Columns("songGUID").Visible = False
                .Columns("CreateDate").Visible = False
                .Columns("MaintDate").HeaderText = "Modified"
                .Columns("DefaultTitle").HeaderText = "Title"
                .Columns("DefaultTitle").DefaultCellStyle.WrapMode = DataGridViewTriState.False
                .Columns("disableupload").Visible = False
                .AllowUserToAddRows = False
                .ReadOnly = True
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                ' One thumbnail instance is shared by every row that gets it; its Tag "local" is
                ' the value checkPCimg and checkBoxImg match for the only-on-this-side filter.
                Dim dbimage As Image = My.Resources.Resources.bullet_star.GetThumbnailImage(32, 32, New Image.GetThumbnailImageAbort(AddressOf noImage), IntPtr.Zero)
                dbimage.Tag = "local"
                visibleRows = 0
                For i As Integer = 0 To .RowCount - 1
                    ' When the Box grid is empty there is nothing to compare against, so every
                    ' local row gets the "local" image without calling CompareGrids.
                    If dgvPMBox.RowCount > 0 Then
                        CompareGrids(dgvLocal, i, dgvPMBox, "songGUID", intBoxFilter)
                    Else
                        .Rows(i).Cells("Image").Value = dbimage
                    End If
                    checkVisible(dgvLocal, i, intPCFilter)
                    Try
                        ' A null disableupload makes CBool throw; the empty catch leaves that row
                        ' uncoloured and lets the loop continue.
                        If CBool(dgvLocal.Rows(i).Cells("disableupload").Value) = True Then
                            For col = 0 To dgvLocal.ColumnCount - 1
                                dgvLocal(col, i).Style.BackColor = Color.LightGray
                            Next
                        End If
                    Catch ex As Exception
                    End Try
                    ' The count is taken after checkVisible, so rows hidden by the filter are
                    ' excluded from the total.
                    If .Rows(i).Visible = True Then visibleRows += 1
                Next

                totLocal.Text = LanguageStrings.getLangMessage("No. of songs: ") & visibleRows.ToString
                System.Windows.Forms.Application.DoEvents()
                dgvLocal.ClearSelection()
            End With
        Catch ex As Exception
            ' Any error, including failing to open the database, ends the fill here with its
            ' message shown; the grid may be left partly set up.
            gMsgResult = ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Recomputes status images and visibility of dgvLocal without querying the database again,
    ''' using the same steps as fillLocal's loop but without the grey colouring. An error ends the
    ''' loop, and the label still shows the rows counted up to that point; e.g. a failure at row 5
    ''' after 4 visible rows shows 4.
    ''' </summary>
    Private Sub getLocalimg()
        Try
            Dim dbimage As Image = My.Resources.Resources.bullet_star.GetThumbnailImage(32, 32, New Image.GetThumbnailImageAbort(AddressOf noImage), IntPtr.Zero)
            dbimage.Tag = "local"
            visibleRows = 0
            For i As Integer = 0 To dgvLocal.RowCount - 1
                If dgvPMBox.RowCount > 0 Then
                    CompareGrids(dgvLocal, i, dgvPMBox, "songGUID", intBoxFilter)
                Else
                    dgvLocal.Rows(i).Cells("Image").Value = dbimage
                End If
                checkVisible(dgvLocal, i, intPCFilter)
                If dgvLocal.Rows(i).Visible = True Then visibleRows += 1

            Next

        Catch ex As Exception
        End Try
        totLocal.Text = LanguageStrings.getLangMessage("No. of songs: ") & visibleRows.ToString
    End Sub
    ''' <summary>
    ''' Same as getLocalimg but for dgvPMBox: rows with pubsong 1 are painted in mainBackColour, and
    ''' each row is compared against dgvLocal using the PC filter. One try covers the whole loop, so
    ''' an error on one row stops the rest.
    ''' </summary>
    Private Sub getBoximg()

        Try
            Dim dbimage As Image = My.Resources.Resources.bullet_star.GetThumbnailImage(32, 32, New Image.GetThumbnailImageAbort(AddressOf noImage), IntPtr.Zero)
            dbimage.Tag = "local"
            visibleRows = 0
            For i As Integer = 0 To dgvPMBox.RowCount - 1
                If dgvPMBox.Rows(i).Cells("pubsong").Value = 1 Then
                    For col = 0 To dgvPMBox.ColumnCount - 1
                        dgvPMBox(col, i).Style.BackColor = CurrentUser.mainBackColour
                    Next
                End If
                ' With an empty local grid every Box row is tagged "local", so the Box-only filter
                ' in checkBoxImg then shows all Box rows.
                If dgvLocal.RowCount > 0 Then
                    CompareGrids(dgvPMBox, i, dgvLocal, "songGUID", intPCFilter)
                Else
                    dgvPMBox.Rows(i).Cells("Image").Value = dbimage
                End If
                checkVisible(dgvPMBox, i, intBoxFilter)
                If dgvPMBox.Rows(i).Visible = True Then visibleRows += 1
            Next

        Catch ex As Exception
        End Try
        totPMBox.Text = LanguageStrings.getLangMessage("No. of songs: ") & visibleRows.ToString
    End Sub

    ''' <summary>
    ''' Shows or hides Box row i by the status image's Tag. Select Case True applies only the first
    ''' checked button, in the order Only, Sync, Newer, Older. If none is checked the row is shown.
    ''' A missing image makes Tag throw; the catch then leaves the row's visibility as it was.
    ''' </summary>
    Private Sub checkBoxImg(ByVal i As Integer)
        Try
            With dgvPMBox
                Select Case True
                    ' Example: with both tsbBoxOnly and tsbBoxSync checked, only rows tagged
                    ' "local" are shown, because this case matches first.
                    Case tsbBoxOnly.CheckState = CheckState.Checked
                        If CType(.Rows(i).Cells("Image").Value, Image).Tag = "local" Then
                            .Rows(i).Visible = True
                        Else
                            .Rows(i).Visible = False
                        End If
                    Case tsbBoxSync.CheckState = CheckState.Checked
                        If CType(.Rows(i).Cells("Image").Value, Image).Tag = "sync" Then
                            .Rows(i).Visible = True
                        Else
                            .Rows(i).Visible = False
                        End If
                    Case tsbBoxNewer.CheckState = CheckState.Checked
                        If CType(.Rows(i).Cells("Image").Value, Image).Tag = "newer" Then
                            .Rows(i).Visible = True
                        Else
                            .Rows(i).Visible = False
                        End If
                    Case tsbBoxOlder.CheckState = CheckState.Checked
                        If CType(.Rows(i).Cells("Image").Value, Image).Tag = "older" Then
                            .Rows(i).Visible = True
                        Else
                            .Rows(i).Visible = False
                        End If
                    Case Else
                        .Rows(i).Visible = True
                End Select
            End With

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Mirror of checkBoxImg for dgvLocal, driven by the tsbPC buttons with the same tag values and
    ''' the same first-checked-wins order.
    ''' </summary>
    Private Sub checkPCimg(ByVal i As Integer)
        Try
            With dgvLocal
                Select Case True
                    Case tsbPCOnly.CheckState = CheckState.Checked
                        If CType(.Rows(i).Cells("Image").Value, Image).Tag = "local" Then
                            .Rows(i).Visible = True
                        Else
                            .Rows(i).Visible = False
                        End If
                    Case tsbPCSync.CheckState = CheckState.Checked
                        If CType(.Rows(i).Cells("Image").Value, Image).Tag = "sync" Then
                            .Rows(i).Visible = True
                        Else
                            .Rows(i).Visible = False
                        End If
                    Case tsbPCNewer.CheckState = CheckState.Checked
                        If CType(.Rows(i).Cells("Image").Value, Image).Tag = "newer" Then
                            .Rows(i).Visible = True
                        Else
                            .Rows(i).Visible = False
                        End If
                    Case tsbPCOlder.CheckState = CheckState.Checked
                        If CType(.Rows(i).Cells("Image").Value, Image).Tag = "older" Then
                            .Rows(i).Visible = True
                        Else
                            .Rows(i).Visible = False
                        End If
                    Case Else
                        .Rows(i).Visible = True
                End Select
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Passed as the abort callback that GetThumbnailImage requires; it always returns False.
    ''' </summary>
    Private Function noImage() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Uploads the playlist in drv: cell 0 is its ID and cell 1 its title. The header row and its
    ''' details are loaded into dsPL as tables "Playlist" and "PLDetails". A playlist with details
    ''' is sent with PMService.InsertPlaylist. Each outcome is put in strRTBmessage and reported
    ''' through BackgroundWorker1.ReportProgress and AddtoMessage.
    ''' </summary>
    Private Sub UploadPlaylist()
        Dim temp As String = ""
        Dim ptitle As String = ""

        strRTBmessage = ""
        ' If cancellation was requested before starting, the method logs the message and exits.
        ' GoBackgroundWorker(False) is posted with BeginInvoke so it runs on the form's thread,
        ' not the worker's.
        If BackgroundWorker1.CancellationPending Then
            strRTBmessage = "Upload cancelled"
            AddtoMessage()
            Me.BeginInvoke(New MethodInvoker(Sub() GoBackgroundWorker(False)))
            Exit Sub
        End If
        thisPLID = CInt(drv.Cells(0).Value)
        ptitle = CStr(drv.Cells(1).Value)

        ' A playlist ID of 0 or less skips the database and web work and reports temp instead.
        If temp = "" And thisPLID > 0 Then
            strRTBmessage = "Uploading " & ptitle
            Me.BackgroundWorker1.ReportProgress(intPerc)
            Dim dsPL As New DataSet
            Try
                Using cn As New VistaDBConnection(AFmodule.dbConnections.curConString)
                    cn.Open()
                    Dim dataadapter As New VistaDBDataAdapter()
                    Dim command As New VistaDBCommand()
                    command.Connection = cn
                    command.CommandType = CommandType.Text
                    command.CommandText = "Select * from Playlists where PLid = " & thisPLID
                    dataadapter.SelectCommand = command
                    dataadapter.Fill(dsPL, "Playlist")
                    ' Songs are joined so each detail carries the SongGuid rather than the local
                    ' SongID. CapoKey falls back to the song's own value when the playlist entry
                    ' has none, e.g. a null entry on a song with CapoKey G sends G.
                    command.CommandText = "Select PlaylistDetails.PLID, Songs.SongGuid, PlaylistDetails.SongKey, PlaylistDetails.UseImage, PlaylistDetails.Notes, PlaylistDetails.ImgToPage, PlaylistDetails.CreateDate, PlaylistDetails.DefaultDisplay, PlaylistDetails.posn, PlaylistDetails.Title, PlaylistDetails.TransVal, CASE WHEN PlaylistDetails.CapoKey is null then Songs.CapoKey ELSE PlaylistDetails.CapoKey END as CapoKey, PlaylistDetails.DisplayCapo, PlaylistDetails.MaintDate, PlaylistDetails.keyFlat from PlaylistDetails inner join Songs on PlaylistDetails.SongID = Songs.SongID where PLID = " & thisPLID
                    dataadapter.SelectCommand = command
                    dataadapter.Fill(dsPL, "PLDetails")
                    cn.Close()
                End Using

                ' Cancellation is checked again after the local read and before the network call.
                ' This path calls AddtoMessage itself and exits, so the final AddtoMessage below
                ' does not run for it.
                If BackgroundWorker1.CancellationPending Then
                    strRTBmessage = "Upload stopped ..."
                    AddtoMessage()
                    Me.BackgroundWorker1.ReportProgress(intPerc)
                    Exit Sub
                End If
                ' An empty playlist is not sent and leaves mbUploaded unchanged.
                If dsPL.Tables("PLDetails").Rows.Count = 0 Then
                    strRTBmessage = "Empty playlist " & ptitle & " not uploaded."
                Else
                    ' The service's reply string becomes the status message, and mbUploaded
                    ' records that at least one upload was made.
                    Dim result As String = PMService.InsertPlaylist(gUserID, dsPL, "YOUR_SERVICE_KEY", My.Computer.Name)
                    strRTBmessage = result.ToString
                    mbUploaded = True
                End If
                Me.BackgroundWorker1.ReportProgress(intPerc)
            Catch ex As Exception
                ' Database and web errors alike produce the same connection message here.
                strRTBmessage = LanguageStrings.getLangWebMsg("Error encountered - check your internet connection")
                Me.BackgroundWorker1.ReportProgress(intPerc)
            End Try
        Else
            strRTBmessage = temp
            Me.BackgroundWorker1.ReportProgress(intPerc)
        End If
        AddtoMessage()
    End Sub


    ''' <summary>
    ''' Fills dgvLocalPL from the Playlists table, newest first by CreateDate, binding the DataTable
    ''' directly. It sets localized headers and counts every row, since this grid has no filter.
    ''' Errors are shown after the cursor is reset.
    ''' </summary>
    Private Sub fillLocalPL() 'fill the local dataset, datagridviews and comboboxes
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim ds As DataSet = New DataSet()
            ' Errors are passed on to the outer catch as in fillLocal, and it reports them.
            Using cn As New VistaDBConnection(AFmodule.dbConnections.curConString)
                cn.Open()
                ' As in fillLocal, MaintDate falls back to CreateDate when null.
                Dim dataAdapter = New VistaDBDataAdapter("Select PLID, PLName, CreateDate, CASE WHEN MaintDate is null then CreateDate ELSE MaintDate END as MaintDate from Playlists order by CreateDate Desc", cn)
                dataAdapter.Fill(ds)
                cn.Close()
            End Using

            With dgvLocalPL

                .DataSource = ds.Tables(0)
                ' In this query column 0 is PLID, so the same column is hidden again by name
                ' below.
                .Columns(0).Visible = False
                With dgvLocalPL.Columns("PLID")
                    .Visible = False
                End With
                With dgvLocalPL.Columns("CreateDate")
                    .HeaderText = LanguageStrings.getLangBox("Create Date")
                End With
                With dgvLocalPL.Columns("MaintDate")
                    .HeaderText = LanguageStrings.getLangBox("Modified")
                End With
                With dgvLocalPL.Columns("PLName")
                    .HeaderText = LanguageStrings.getLangBox("Name")
                    .Width = 182
                End With
                .AllowUserToAddRows = False
                .ReadOnly = True
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                totLocalPL.Text = LanguageStrings.getLangBox("No. of Playlists: ") & .Rows.Count.ToString
                Application.DoEvents()
                dgvLocalPL.ClearSelection()
            End With
        Catch ex As Exception
            ' The cursor is reset before the message box so the wait cursor is not shown while the
            ' dialog is open.
            Me.Cursor = Cursors.Default
            gMsgResult = ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Fills dgvBoxPL with the user's playlists from PMService.MyPlaylists through WebCall. It
    ''' hides the ID columns, labels the date and device columns, and shows the total row count. A
    ''' failure shows a connection message but does not set mbConnectionError.
    ''' </summary>
    Private Sub fillBoxPL()
        Dim ds As DataSet
        Me.Cursor = Cursors.WaitCursor
        Try
            ds = WebCall(Function() PMService.MyPlaylists(gUserID, "YOUR_SERVICE_KEY"))
            With dgvBoxPL
                .DataSource = ds.Tables(0)
                .Columns(0).Visible = False 'hide first column becasue it's blank
                With dgvBoxPL.Columns("PLID")
                    .Visible = False
                End With
                With dgvBoxPL.Columns("userid")
                    .Visible = False
                End With
                With dgvBoxPL.Columns("CreateDate")
                    .HeaderText = LanguageStrings.getLangBox("Create Date")
                End With
                With dgvBoxPL.Columns("MaintDate")
                    .HeaderText = LanguageStrings.getLangBox("Modified")
                End With
                With dgvBoxPL.Columns("UploadDate")
                    .HeaderText = "Upload Date"
                End With
                With dgvBoxPL.Columns("DeviceName")
                    .HeaderText = "Device Name"
                End With
                With dgvBoxPL.Columns("PLName")
                    .HeaderText = LanguageStrings.getLangBox("Name")
                    .Width = 182
                End With
                .AllowUserToAddRows = False
                .ReadOnly = True
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                totBoxPL.Text = LanguageStrings.getLangBox("No. of Playlists: ") & .Rows.Count.ToString
                Application.DoEvents()
                dgvBoxPL.ClearSelection()
            End With
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ShowMessageBox(LanguageStrings.getLangWebMsg("Error encountered - check your internet connection"), "Error", "OK", "")
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Loads the Box song list and lets each row pick its status from dgvLocal. For users other
    ''' than "Registered" it also checks storage and enables or disables uploading. Any failure
    ''' shows a connection message and sets mbConnectionError, which makes loggedIn skip fillBoxPL.
    ''' </summary>
    Private Sub fillBox()
        Dim ds As DataSet
        Me.Cursor = Cursors.WaitCursor
        Try
            ' Only the exact user type "Registered" gets PublisherOnlySongs; every other type gets
            ' PublisherSongs.
            If gUserType = "Registered" Then
                ds = WebCall(Function() PMService.PublisherOnlySongs(gUserID, "YOUR_SERVICE_KEY"))
            Else
                ds = WebCall(Function() PMService.PublisherSongs(gUserID, "YOUR_SERVICE_KEY"))
            End If
            With dgvPMBox
                .Columns.Clear()
                .DataSource = ds.Tables(0)

                Dim colImage As DataGridViewImageColumn = New DataGridViewImageColumn(False)
                colImage.Name = "Image"
                .Columns.Add(colImage)
                .Columns("Image").DisplayIndex = 0
                .Columns("Image").HeaderText = "Status"
                ' The Box status column gets a fixed width of 48, which the local grid's status
                ' column does not.
                .Columns("Image").Width = 48
                .Columns("Image").Frozen = True
                .RowHeadersVisible = False
                .Columns("SongID").Visible = False
                .Columns("songGUID").Visible = False
                .Columns("CreateDate").Visible = False
                .Columns("MaintDate").HeaderText = LanguageStrings.getLangBox("Modified")
                .Columns("DefaultTitle").HeaderText = "Title"
                .Columns("DefaultTitle").DefaultCellStyle.WrapMode = DataGridViewTriState.False
                .Columns("DefaultTitle").Width = 182
                .Columns("Author").Width = 182
                .Columns("SongSize").HeaderText = "Size (KB)"
                .Columns("SongSize").Width = 78
                .Columns("SongSize").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("pubsong").Visible = False
                .AllowUserToAddRows = False
                .ReadOnly = True
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                visibleRows = 0
                For i As Integer = 0 To .RowCount - 1
                    ' Each row has its own try, so one failing row is skipped without stopping the
                    ' loop, unlike getBoximg.
                    Try
                        ' Rows with pubsong 1 are painted in the user's main background colour,
                        ' the same as the column headers.
                        If dgvPMBox.Rows(i).Cells("pubsong").Value = 1 Then
                            For col = 0 To dgvPMBox.ColumnCount - 1
                                dgvPMBox(col, i).Style.BackColor = CurrentUser.mainBackColour
                            Next

                        End If
                        ' Unlike getBoximg, CompareGrids is called here even when dgvLocal has no
                        ' rows; no fallback star image is set.
                        CompareGrids(dgvPMBox, i, dgvLocal, "songGUID", intPCFilter)
                        checkVisible(dgvPMBox, i, intBoxFilter)
                        If .Rows(i).Visible = True Then visibleRows += 1
                    Catch ex As Exception
                    End Try

                Next
                totPMBox.Text = LanguageStrings.getLangMessage("No. of songs: ") & visibleRows.ToString
                If gUserType <> "Registered" Then
                    ' getStorage runs before the capacity comparison below.
                    getStorage() 'get the currently used storage space
                End If
                System.Windows.Forms.Application.DoEvents()
                dgvPMBox.ClearSelection()
                If gUserType <> "Registered" Then
                    ' Example: 500 used with 500 allowed meets the >= test, so the warning is
                    ' shown and Upload is disabled; 499 used re-enables it.
                    If gActualStorage >= gAllowedStorage Then
                        MessageBox.Show(LanguageStrings.getLangWebMsg("You have reached the storage capacity on your Box.") + vbNewLine + LanguageStrings.getLangWebMsg("Either delete some songs or upgrade your subscription."), LanguageStrings.getLangWebMsg("Maximum storage reached"))
                        btnUpload.Enabled = False 'if over the limit then cant upload anyway
                    Else
                        btnUpload.Enabled = True
                    End If
                End If
            End With
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ShowMessageBox(LanguageStrings.getLangWebMsg("Error encountered - check your internet connection"), "Error", "OK", "")
            ' Set only after the message is shown, so loggedIn skips the playlist fetch and shows
            ' no second error.
            mbConnectionError = True
        End Try
        Me.Cursor = Cursors.Default
    End Sub

End Class
