Imports VistaDB
Imports VistaDB.Provider

Public Class EditTitles
    Implements iSongEditorPanel
    ''' <summary>
    ''' Song being edited; the TextChanged handlers compare the boxes against its stored values to
    ''' decide whether an edit counts as a change.
    ''' </summary>
    Dim pmySong As Song
    ''' <summary>
    ''' When True, Save also updates the existing Songs row after rewriting the titles; when False
    ''' that step is skipped.
    ''' </summary>
    Dim mbEdit As Boolean
    Dim mbSuccess As Boolean = False
    ''' <summary>
    ''' Kept False while LoadSettings fills the list, so the selection change raised by loading is
    ''' not counted as a user edit.
    ''' </summary>
    Dim mbFirst As Boolean
    Dim mbChanged As Boolean = False
    Dim pErrmsg As String = ""
    Private WithEvents ctlMain As SongListEdit
    ''' <summary>
    ''' Cached default title, refreshed by IsValid and the strNewDefTitle getter and read by Save,
    ''' setAddParams and updateMySong, so those see the value from the last refresh.
    ''' </summary>
    Dim pdeftitle As String
    Public Delegate Sub TagChangedEventHandler(ByVal sender As Object, ByVal e As TagEventArgs)
    Public Event Ontagchanged As TagChangedEventHandler
    ''' <summary>
    ''' The getter ignores any value stored by the setter and recomputes it: with items A, B, C and
    ''' nothing selected it returns "A"; selecting index 2 returns "C"; an empty list gives "".
    ''' </summary>
    Public Property strNewDefTitle As String
        Get
            If ctlMain.lbItems.Items.Count = 0 Then
                pdeftitle = ""
            Else
                If ctlMain.lbItems.SelectedIndex >= 0 Then
                    pdeftitle = ctlMain.lbItems.Items(ctlMain.lbItems.SelectedIndex).ToString
                Else
                    pdeftitle = ctlMain.lbItems.Items(0).ToString
                End If
            End If
            Return pdeftitle
        End Get
        Set(value As String)
            pdeftitle = value
        End Set
    End Property
    ''' <summary>
    ''' Shadows the base Tag so that every assignment raises Ontagchanged, even when the value is
    ''' unchanged.
    ''' </summary>
    Overloads Property Tag() As Object
        Get
            Return MyBase.Tag
        End Get
        Set(ByVal Value As Object)
            MyBase.Tag = Value
            Dim ne As New TagEventArgs(Value)
            RaiseEvent Ontagchanged(Me, ne)
        End Set
    End Property

    ''' <summary>
    ''' The loop ends when the prompt returns an empty string or after one title is accepted,
    ''' because oTitle is cleared after adding; a duplicate shows a message and leaves without
    ''' adding anything.
    ''' </summary>
    Public Sub AddToList() Implements iSongEditorPanel.AddToList
        Dim oTitle As String = "title"
        Do Until oTitle = ""
            oTitle = customInputBox.MyInputBox("Enter Title", "Enter Title", "", True)
            If oTitle <> "" Then
                ' Long titles are cut to 50 characters: a 60-character entry keeps characters 1 to
                ' 50 before the duplicate check.
                If oTitle.Length > 50 Then
                    oTitle = Mid(oTitle, 1, 50)
                End If
                With ctlMain.lbItems
                    For i As Integer = 0 To .Items.Count - 1
                        If oTitle = .Items(i).ToString() Then
                            ShowMessageBox(LanguageStrings.getLangTitleMsg("This title is added already!"), LanguageStrings.getLangTitleMsg("Duplicate title"), "OK", "")
                            Exit Sub
                        End If
                    Next
                    .Items.Add(oTitle)
                    mbChanged = True
                    Tag = "changed"
                    oTitle = ""
                    pErrmsg = ""
                End With
            End If
        Loop
    End Sub

    Public Property errormessage() As String Implements iSongEditorPanel.errormessage
        Get
            Return pErrmsg
        End Get
        Set(ByVal value As String)
            pErrmsg = value
        End Set
    End Property

    ''' <summary>
    ''' Any non-empty Tag also counts as a change; LoadSettings resets Tag to "", so only later
    ''' assignments make this True.
    ''' </summary>
    Public Function hasChanges() As Boolean Implements iSongEditorPanel.hasChanges
        If Tag <> "" Then mbChanged = True
        Return mbChanged
    End Function

    ''' <summary>
    ''' Fails with a message on an empty list; otherwise picks the selected entry, or the first when
    ''' none is selected, as the default title.
    ''' </summary>
    Public Function IsValid() As Boolean Implements iSongEditorPanel.IsValid
        If ctlMain.lbItems.Items.Count = 0 Then
            pErrmsg = "You must have at least one title for a song!"
            Return False
        Else
            If ctlMain.lbItems.SelectedIndex >= 0 Then
                pdeftitle = ctlMain.lbItems.Items(ctlMain.lbItems.SelectedIndex).ToString
            Else
                pdeftitle = ctlMain.lbItems.Items(0).ToString
            End If
            If pdeftitle = "" Then Return False
            ' A blank first line is filled with the default title, so Save and setAddParams never
            ' write an empty first line for a valid song.
            If Trim(tbFL.Text) = "" Then
                tbFL.Text = pdeftitle
            End If
            Return True
        End If
    End Function

    Public Sub LoadSettings() Implements iSongEditorPanel.LoadSettings
        ' Cleared before SelectedIndex is set below, so changeIndex does not flag the load as an
        ' edit.
        mbFirst = False
        Me.BackColor = CurrentUser.mainBackColour
        chkPrint.Visible = False
        chkUpload.Visible = False
        ' Both assignments raise Ontagchanged; the final empty string leaves hasChanges False
        ' until a real edit.
        Tag = New Object()
        Tag = ""
        ' The text boxes are filled from the song, so their TextChanged handlers see equal values
        ' and do not flag changes.
        tbFL.Text = pmySong.FirstLine
        tbcopyright.Text = pmySong.CopyInfo
        If mySong.SBsong Then
            tbcopyright.Enabled = False
            btnCopyright.Enabled = False
            tbccli.Enabled = False
            chkPrint.Enabled = False
            chkUpload.Enabled = False
        End If
        tbccli.Text = mySong.CCLINumber
        tbArchive.Text = mySong.ArchiveNumber
        chkPrint.Checked = mySong.DisablePrint
        chkUpload.Checked = mySong.DisableUpload
        Dim iNdx As Integer = 0
        With mySong.Titles
            ' Titles is read from 1 to Count; t - 1 converts to the list's zero-based index, and
            ' if several titles match defTitle the last one is selected.
            For t As Integer = 1 To .Count
                ctlMain.lbItems.Items.Add(.Item(t).ToString)
                If .Item(t).ToString = mySong.defTitle Then
                    iNdx = t - 1
                End If
            Next
        End With
        If ctlMain.lbItems.Items.Count > 0 Then
            ctlMain.lbItems.SelectedIndex = iNdx
            ctlMain.btnRemove.Enabled = True
        Else
            ctlMain.btnRemove.Enabled = False
        End If
        mbFirst = True
    End Sub

    ''' <summary>
    ''' ctlMain is created after InitializeComponent and sized to fill the panel above tbFL, with a
    ''' 20-pixel margin.
    ''' </summary>
    Sub New(ByVal thisEdit As Boolean, ByVal thisSong As Song)
        MyBase.New
        InitializeComponent()
        mbEdit = thisEdit
        pmySong = thisSong
        ctlMain = New MibeVel.SongListEdit
        ctlMain.Top = 20
        ctlMain.Left = 20
        ctlMain.Height = tbFL.Top - 20
        ctlMain.Width = Panel1.Width - 40
        Panel1.Controls.Add(ctlMain)
        ' The CCLI label, box and picture are shown only when CurrentUser.UseBible is set.
        If CurrentUser.UseBible Then
            CCLIctls(True)
        Else
            CCLIctls(False)
        End If
        Me.Panel1.BackColor = CurrentUser.mainBackColour
        ctlMain.lblDesc.Text = "Select Title to make Default"
        ctlMain.btnAdd.Text = LanguageStrings.getLangString("Add title")
        ctlMain.btnRemove.Text = LanguageStrings.getLangString("Delete title")
        ' The list buttons and selection event are routed to the same public methods the
        ' iSongEditorPanel interface exposes.
        AddHandler ctlMain.btnAdd.Click, AddressOf AddToList
        AddHandler ctlMain.btnRemove.Click, AddressOf RemoveFromList
        AddHandler ctlMain.lbItems.SelectedIndexChanged, AddressOf changeIndex
        settablelayout(Me.TableLayoutPanel1, 1)
    End Sub
    Private Sub CCLIctls(ByVal bVal As Boolean)
        lblCCLI.Visible = bVal
        tbccli.Visible = bVal
        pbCCLI.Visible = bVal
    End Sub

    Public Property mySong As Song Implements iSongEditorPanel.mySong
        Get
            Return pmySong
        End Get
        Set(ByVal value As Song)
            pmySong = value
        End Set
    End Property
    Public Sub RemoveFromList() Implements iSongEditorPanel.RemoveFromList
        'lbItems is what it's called in this control.
        If ctlMain.lbItems.SelectedItem IsNot Nothing Then
            ctlMain.lbItems.Items.Remove(ctlMain.lbItems.SelectedItem)
            ctlMain.lbItems.Items.Remove(ctlMain.lbItems.SelectedItem)
            If ctlMain.lbItems.Items.Count = 0 Then ctlMain.btnRemove.Enabled = False
            mbChanged = True
            Tag = "changed"
        End If
    End Sub

    ''' <summary>
    ''' Runs three steps on the caller's command, each only if the earlier ones left pErrmsg empty:
    ''' delete every title row for the song, insert the list entries, then update the Songs row when
    ''' mbEdit is set.
    ''' </summary>
    Public Sub Save(ByVal cmd As VistaDBCommand) Implements iSongEditorPanel.Save
        If IsValid() Then
            Dim iDp As Integer = 0
            Dim iDu As Integer = 0
            pErrmsg = ""

            Try
                cmd.Parameters.Clear()
                ' Titles are replaced wholesale, so the stored set always mirrors the list, in
                ' list order.
                cmd.CommandText = "Delete from SongTitles where SongID = @SongID"
                cmd.Parameters.AddWithValue("@SongID", mySong.SongID)
                cmd.CommandType = CommandType.Text
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                pErrmsg = "Error updating Titles"
            End Try
            If pErrmsg = "" Then
                Try
                    With cmd
                        .Parameters.Clear()
                        .CommandText = "AddSongTitle"
                        .CommandType = CommandType.StoredProcedure
                        ' Both parameters are created once; only @Title's value changes for each
                        ' insert.
                        .Parameters.Add("@SongID", VistaDBType.BigInt)
                        .Parameters("@SongID").Value = mySong.SongID
                        .Parameters.Add("@Title", VistaDBType.NVarChar)
                        Dim s As String
                        For i As Integer = 0 To ctlMain.lbItems.Items.Count - 1
                            s = ctlMain.lbItems.Items(i).ToString
                            .Parameters("@Title").Value = s
                            cmd.ExecuteNonQuery()
                        Next
                    End With
                Catch
                    pErrmsg = "Error updating Titles"
                End Try
            End If
            If pErrmsg = "" And mbEdit Then 'update song in Songs table
                ' The check boxes are stored as 1 or 0.
                If chkPrint.Checked Then iDp = 1 Else iDp = 0
                If chkUpload.Checked Then iDu = 1 Else iDu = 0
                With cmd
                    Try
                        .Parameters.Clear()
                        cmd.CommandText = "Update Songs set maintdate = GETDATE(), DefaultTitle = @DefaultTitle" & _
                        ", FirstLine = @FirstLine" & _
                        ", CopyrightInfo = @CopyrightInfo" & _
                        ", CCLINumber = @CCLINumber" & _
                        ", songnumber = @songnumber" & _
                        ", disableprint = @disableprint" & _
                        ", disableupload = @disableupload" & _
                        " where  songid = @songid"
                        .Parameters.AddWithValue("@DefaultTitle", pdeftitle)
                        .Parameters.AddWithValue("@FirstLine", tbFL.Text)
                        .Parameters.AddWithValue("@CopyrightInfo", tbcopyright.Text)
                        .Parameters.AddWithValue("@CCLINumber", tbccli.Text)
                        .Parameters.AddWithValue("@songnumber", tbArchive.Text)
                        .Parameters.AddWithValue("@disableprint", iDp)
                        .Parameters.AddWithValue("@disableupload", iDu)
                        .Parameters.AddWithValue("@songid", mySong.SongID)
                        cmd.CommandType = CommandType.Text
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        pErrmsg = "Error updating Titles"
                    End Try
                End With
            End If
        End If
    End Sub

    Private Sub EditTitles_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' ctlMain is assigned only after InitializeComponent, so this guard covers resize events
        ' raised before that.
        If ctlMain IsNot Nothing Then
            ctlMain.Width = Me.Width - 40
            ctlMain.Height = TableLayoutPanel1.Top - 20
        End If
    End Sub

    ''' <summary>
    ''' Keeps the delete button enabled only while an item is selected, and after loading treats a
    ''' new selection as a change of default title.
    ''' </summary>
    Public Sub changeIndex() Implements iSongEditorPanel.changeIndex
        If ctlMain.lbItems.SelectedItem IsNot Nothing Then
            ctlMain.btnRemove.Enabled = True
        Else
            ctlMain.btnRemove.Enabled = False
        End If
        If mbFirst Then
            mbChanged = True
            Tag = "changed"
        End If
    End Sub


    Private Sub btnCopyright_Click(sender As System.Object, e As System.EventArgs) Handles btnCopyright.Click
        tbcopyright.SelectedText = "©"
    End Sub

    Public Sub setAddParams(ByVal cmd As VistaDBCommand) Implements iSongEditorPanel.setAddParams
        Dim iDp As Integer = 0
        Dim iDu As Integer = 0
        With cmd
            .Parameters("@DefaultTitle").Value = pdeftitle
            .Parameters("@FirstLine").Value = tbFL.Text
            .Parameters("@CopyrightInfo").Value = tbcopyright.Text
            .Parameters("@CCLINumber").Value = tbccli.Text
            .Parameters("@songnumber").Value = tbArchive.Text
            If chkPrint.Checked Then iDp = 1 Else iDp = 0
            .Parameters("@disableprint").Value = iDp
            If chkUpload.Checked Then iDu = 1 Else iDu = 0
            .Parameters("@disableupload").Value = iDu
        End With
    End Sub

    ''' <summary>
    ''' Writes the panel's values into the song cached in curSongs under its SongID string,
    ''' rebuilding Titles in list order.
    ''' </summary>
    Public Sub updateMySong() Implements iSongEditorPanel.updateMySong
        Dim oSong As Song = curSongs.Item(mySong.SongID.ToString)

        oSong.defTitle = pdeftitle
        oSong.Titles.Clear()
        For i As Integer = 0 To ctlMain.lbItems.Items.Count - 1
            oSong.Titles.Add(ctlMain.lbItems.Items(i).ToString)
        Next
        oSong.FirstLine = tbFL.Text
        oSong.CopyInfo = tbcopyright.Text
        oSong.CCLINumber = tbccli.Text
        oSong.ArchiveNumber = tbArchive.Text
        oSong.DisablePrint = chkPrint.Checked
        oSong.DisableUpload = chkUpload.Checked
        oSong = Nothing

    End Sub

    ''' <summary>
    ''' Copies the current default-title candidate into the first line, using the same choice as
    ''' strNewDefTitle: selected entry, else first entry, else empty.
    ''' </summary>
    Private Sub btnFL_Click(sender As System.Object, e As System.EventArgs) Handles btnFL.Click
        With ctlMain.lbItems
            If .Items.Count > 0 Then
                If .SelectedIndex >= 0 Then
                    tbFL.Text = .Items(.SelectedIndex).ToString
                Else
                    tbFL.Text = ctlMain.lbItems.Items(0).ToString
                End If
            Else
                tbFL.Text = ""
            End If
        End With
    End Sub

    ''' <summary>
    ''' This handler and the other TextChanged handlers flag a change only when the box differs from
    ''' the song's stored value.
    ''' </summary>
    Private Sub tbccli_TextChanged(sender As System.Object, e As EventArgs) Handles tbccli.TextChanged
        If tbccli.Text <> pmySong.CCLINumber Then
            mbChanged = True
            Tag = "changed"
        End If
    End Sub

    Private Sub tbFL_TextChanged(sender As System.Object, e As EventArgs) Handles tbFL.TextChanged
        If tbFL.Text <> pmySong.FirstLine Then
            mbChanged = True
            Tag = "changed"
        End If
    End Sub

    Private Sub tbcopyright_TextChanged(sender As System.Object, e As EventArgs) Handles tbcopyright.TextChanged
        If tbcopyright.Text <> pmySong.CopyInfo Then
            mbChanged = True
            Tag = "changed"
        End If
    End Sub

    Private Sub PictureBox1_Click(sender As System.Object, e As System.EventArgs) Handles pbCCLI.Click
        ' Opens a search for the current default title on the regional host for
        ' CurrentUser.CCLIcountry; any country other than US, ZA or AU uses the UK host, and the
        ' title is escaped with Uri.EscapeDataString.
        Select Case CurrentUser.CCLIcountry
            Case "US"
                PMSoftwareLink("http://us.search.ccli.com/search/results?SearchTerm=" & Uri.EscapeDataString(Me.strNewDefTitle))
            Case "ZA"
                PMSoftwareLink("http://za.search.ccli.com/search/results?SearchTerm=" & Uri.EscapeDataString(Me.strNewDefTitle))
            Case "AU"
                PMSoftwareLink("http://au.search.ccli.com/search/results?SearchTerm=" & Uri.EscapeDataString(Me.strNewDefTitle))
            Case Else
                PMSoftwareLink("http://uk.search.ccli.com/search/results?SearchTerm=" & Uri.EscapeDataString(Me.strNewDefTitle))
        End Select
    End Sub

    Private Sub tbArchive_TextChanged(sender As System.Object, e As EventArgs) Handles tbArchive.TextChanged
        If tbArchive.Text <> pmySong.ArchiveNumber Then
            mbChanged = True
            Tag = "changed"
        End If
    End Sub

End Class
