' Lets the user view, add and remove the web links of one song, shown as 32x32 icons in a list
' view on an embedded SongIconEdit control. LoadSettings fills an internal link list and the list
' view from the song, and AddToList and RemoveFromList edit both. Each list item's Tag holds the
' index of its link in that list, so a removal only marks the link inactive. Setting Tag to
' "changed" raises Ontagchanged and makes hasChanges report true. Save rewrites the song's link
' rows in the database, and updateMySong copies the active links into the cached song.
Imports System.IO

Public Class EditLinks
    Implements iSongEditorPanel
    Public Delegate Sub TagChangedEventHandler(ByVal sender As Object, ByVal e As TagEventArgs)
    Public Event Ontagchanged As TagChangedEventHandler
    ''' <summary>
    ''' Hides the base Tag so that every assignment, even of the same value, raises Ontagchanged
    ''' with the new value; hasChanges reads this value back.
    ''' </summary>
    Public Shadows Property Tag() As Object
        Get
            Return MyBase.Tag
        End Get
        Set(ByVal value As Object)
            MyBase.Tag = value
            Dim e As New TagEventArgs(value)
            RaiseEvent Ontagchanged(Me, e)
        End Set
    End Property

    Private pmySong As Song
    Private mbEdit As Boolean
    Private mbSuccess As Boolean = False
    Private mbFirst As Boolean
    Private mbChanged As Boolean = False
    Private pErrmsg As String = ""
    Private mbValid As Boolean = True

    ''' <summary>
    ''' Entries stay in place until the next LoadSettings, because list items refer to them by
    ''' position; a removed link stays here with isSongLink set to False.
    ''' </summary>
    Private pLinks As New Song.SongLinks(0)
    Private ctlMain As SongIconEdit
    ''' <summary>
    ''' addImageToList reads the link's name and ID from this field, so it must be set before that
    ''' call.
    ''' </summary>
    Private curIcon As LinkIcon
    ''' <summary>
    ''' Set by changeIndex and used by RemoveFromList to find the entry to deactivate.
    ''' </summary>
    Private curlvItem As ListViewItem

    Public Sub AddToList() Implements iSongEditorPanel.AddToList

        Me.Cursor = Cursors.WaitCursor
        AssignLinkIcons.ShowDialog()
        Me.Cursor = Cursors.Default
        If AssignLinkIcons.DialogResult = Windows.Forms.DialogResult.OK Then
            ' getIcon is read twice, once for curIcon and once for the image bytes, so both reads
            ' must return the same icon.
            curIcon = getIcon
            addImageToList(getIcon.al)
            mbChanged = True
            Me.Tag = "changed"
        End If

    End Sub
    Public Sub changeIndex() Implements iSongEditorPanel.changeIndex
        ' Runs only when exactly one item is selected; with zero or several, the labels and the
        ' remove button keep their last state.
        If ctlMain.lvIcons.SelectedItems.Count = 1 Then
            Try
                Dim SelItem As ListViewItem = ctlMain.lvIcons.SelectedItems(0)
                curlvItem = ctlMain.lvIcons.SelectedItems(0)
                ' The item's Tag is the index string written by addImageToList, such as "2" for
                ' the third link added since the last load.
                curIcon = pLinks(CType(SelItem.Tag, Integer))
                SelItem = Nothing
                ctlMain.lblName.Text = getLangString("Link name: ") & curIcon.LinkName
                ctlMain.lblURL.Text = getLangString("Link URL: ") & curIcon.LinkURL
                If curIcon.canEditSongLink Then
                    ctlMain.btnRemove.Enabled = True
                Else
                    ctlMain.btnRemove.Enabled = False
                End If
            Catch ex As Exception
                ctlMain.lblName.Text = ""
                ctlMain.lblURL.Text = ""
                ctlMain.btnRemove.Enabled = False
            End Try
        End If
    End Sub
    Public Property errormessage() As String Implements iSongEditorPanel.errormessage
        Get
            Return pErrmsg
        End Get
        Set(value As String)
            pErrmsg = value
        End Set
    End Property

    Public Function hasChanges() As Boolean Implements iSongEditorPanel.hasChanges
        ' Tag is "" after LoadSettings and "changed" after an add or remove, so any edit since
        ' loading makes this true.
        If Me.Tag <> "" Then
            mbChanged = True
        End If
        Return mbChanged
    End Function

    Public Function IsValid() As Boolean Implements iSongEditorPanel.IsValid
        Return mbValid
    End Function

    Public Sub LoadSettings() Implements iSongEditorPanel.LoadSettings
        mbFirst = False
        ' Each assignment raises Ontagchanged, so listeners get two events, and the last one
        ' carries "".
        Me.Tag = New System.Object
        Me.Tag = ""
        ' Starting a new list keeps the list item indices, the image indices and the pLinks
        ' positions in step from zero.
        pLinks = New Song.SongLinks(0)
        Try
            With ctlMain
                .lvIcons.Clear()
                .imgList = New ImageList
                .imgList.ColorDepth = ColorDepth.Depth32Bit
                .imgList.ImageSize = New Size(32, 32)
                .lvIcons.LargeImageList = .imgList
                .lblAdd.Text = getLangString("Add link")
                .lblRemove.Text = getLangString("Remove link")
                .btnRemove.Enabled = False
            End With
        Catch ex As Exception
        End Try
        With pmySong
            ' Reloaded from the database; a duplicate (SongID 0) keeps the links copied from its original.
            If .SongID <> 0 Then .SLinks = Nothing
            ' Copies each stored link into a new LinkIcon, so edits in this panel do not touch the
            ' song's own entries until updateMySong runs.
            If .SLinks.Count > 0 Then
                For i As Integer = 0 To .SLinks.Count - 1
                    curIcon = New LinkIcon
                    curIcon.iconID = .SLinks(i).iconID
                    curIcon.al = .SLinks(i).al
                    curIcon.LinkID = .SLinks(i).LinkID
                    curIcon.iconGUID = .SLinks(i).iconGUID
                    curIcon.LinkName = .SLinks(i).LinkName
                    curIcon.LinkURL = .SLinks(i).LinkURL
                    curIcon.canEditSongLink = .SLinks(i).canEditSongLink
                    addImageToList(curIcon.al)

                Next
            End If

        End With
        mbFirst = False
    End Sub

    Public Sub New(ByVal thisEdit As Boolean, ByVal thisSong As Song)

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        mbEdit = thisEdit
        pmySong = thisSong

        ctlMain = New SongIconEdit
        Me.Controls.Add(ctlMain)
        ctlMain.Top = 0
        ctlMain.Left = 0
        ctlMain.lblDesc.Text = getLangString("Edit web links")
        AddHandler ctlMain.btnAdd.Click, AddressOf Me.AddToList
        AddHandler ctlMain.btnRemove.Click, AddressOf Me.RemoveFromList
        AddHandler ctlMain.lvIcons.ItemSelectionChanged, AddressOf changeIndex

    End Sub

    Public Property mySong() As Song Implements iSongEditorPanel.mySong
        Get
            Return pmySong
        End Get
        Set(value As Song)
            pmySong = value
        End Set
    End Property
    Private Sub addImageToList(img_buffer() As Byte)
        Dim result As MemoryStream
        Dim lsitm As ListViewItem
        ' The stream wraps the icon bytes, and the Write puts the same bytes back over them;
        ' rewinding to 0 lets Bitmap read from the start.
        result = New MemoryStream(img_buffer, True)
        'Assign the image to the Memory stream
        result.Write(img_buffer, 0, img_buffer.Length)
        result.Position = 0
        'covert the memory stream to a Bitmap object
        ctlMain.imgList.Images.Add(curIcon.LinkID.ToString(), New Bitmap(result))
        result.Close()
        lsitm = New ListViewItem
        Try
            pLinks.Add(curIcon)
            curIcon.isSongLink = True
            lsitm.Text = curIcon.LinkName.ToString()
            lsitm.ImageIndex = ctlMain.imgList.Images.Count - 1
            ' The link was just appended, so its index is Count - 1; with two links already
            ' loaded, the new item's Tag becomes "2".
            lsitm.Tag = (pLinks.Count - 1).ToString()
            ctlMain.lvIcons.Items.Add(lsitm)
        Catch ex As Exception
        End Try
    End Sub
    Public Sub RemoveFromList() Implements iSongEditorPanel.RemoveFromList

        Dim mItem As Integer
        ' Exits with no message when no link is current, including straight after a removal until
        ' a new item is selected.
        If curIcon Is Nothing Then Exit Sub
        If curlvItem Is Nothing Then
            ShowMessageBox(getLangMessage("Please select the item you wish to delete"), getLangMessage("No selection"), "OK", "")
            Exit Sub
        End If
        ' Marks the link inactive rather than removing it, so the index strings in the other
        ' items' Tags stay valid.
        pLinks(CInt(curlvItem.Tag)).isSongLink = False
        mItem = curlvItem.Index
        ctlMain.lvIcons.Items.RemoveAt(mItem)

        mbChanged = True
        Me.Tag = "changed"

        Try
            curIcon = Nothing
            ' Selects the neighbour item, which raises changeIndex and sets curIcon again.
            ' Removing item 3 selects item 2, and removing item 0 selects the item that moved into
            ' slot 0.
            If ctlMain.lvIcons.Items.Count > 0 Then
                If mItem > 0 Then
                    ctlMain.lvIcons.Items(mItem - 1).Selected = True
                Else
                    ctlMain.lvIcons.Items(0).Selected = True
                End If
            End If

        Catch ex As Exception
        End Try

    End Sub

    Public Sub Save(ByVal cmd As VistaDB.Provider.VistaDBCommand) Implements iSongEditorPanel.Save
        ' mbValid is cleared only when an insert fails below, so after one failure later calls to
        ' Save do nothing.
        If IsValid() Then
            pErrmsg = ""
            Dim i As Integer
            Try
                If mySong.SLinks.Count > 0 Then
                    cmd.Parameters.Clear()
                    ' Existing rows are deleted only if the song object already has links; a song
                    ' with none skips straight to the inserts.
                    cmd.CommandText = "Delete from SongLinks where SongID = " & mySong.SongID
                    cmd.CommandType = CommandType.Text
                    cmd.ExecuteNonQuery()
                End If
            Catch ex As Exception
                pErrmsg = "Error updating Song Links"
            End Try
            If pLinks.Count > 0 And pErrmsg = "" Then
                Try
                    For i = 0 To pLinks.Count - 1
                        ' Stops at the first failed insert; earlier rows stay written and pErrmsg
                        ' reports the error.
                        If Not mbValid Then Exit For
                        If pLinks.Item(i).isSongLink Then
                            ' LinkID is reset before each insert, so every active link is written
                            ' as a new row for this SongID.
                            pLinks(i).LinkID = 0
                            mbValid = pLinks.Item(i).spSongLinkUpdated("insert", pmySong.SongID)
                            If mbValid = False Then pErrmsg = "Error updating Song Links"
                        End If
                    Next
                Catch ex As Exception
                    pErrmsg = "Error updating Song Links"
                End Try
            End If
            'update Song maintdate
            If pErrmsg = "" And mbEdit Then
                With cmd
                    Try
                        .Parameters.Clear()
                        .CommandText = "Update songs set maintdate = GETDATE() where SongID = " & mySong.SongID
                        cmd.CommandType = CommandType.Text
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        pErrmsg = "Error updating Song links"
                    End Try
                End With
            End If

        End If
    End Sub

    Public Sub setAddParams(ByVal cmd As VistaDB.Provider.VistaDBCommand) Implements iSongEditorPanel.setAddParams
    End Sub

    Public Sub updateMySong() Implements iSongEditorPanel.updateMySong
        ' Looks up the cached song by its SongID string and rebuilds its link list from the active
        ' entries in pLinks, leaving out removed ones.
        Dim s As Song = CType(curSongs.Item(mySong.SongID.ToString()), Song)
        s.SLinks.Clear()
        For i As Integer = 0 To pLinks.Count - 1
            If pLinks(i).isSongLink Then s.SLinks.Add(pLinks.Item(i))
        Next
        s = Nothing
    End Sub

End Class
