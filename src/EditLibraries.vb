''' <summary>
''' Edits which libraries (song books) a song belongs to, as one panel of the song editor behind
''' iSongEditorPanel. LoadSettings fills the list box and pLibraries side by side, so list index i
''' and pLibraries item i are the same library. AddToList and RemoveFromList keep the two in step.
''' Save writes pLibraries to the SongBook table through the command it is given, and updateMySong
''' copies the same list into the cached song in curSongs. Edits set mbChanged and set Tag to
''' "changed", which raises Ontagchanged for whoever hosts the panel.
''' </summary>
Public Class EditLibraries
    Implements iSongEditorPanel

    Public Delegate Sub TagChangedEventHandler(ByVal sender As Object, ByVal e As TagEventArgs)
    Public Event Ontagchanged As TagChangedEventHandler
    ''' <summary>
    ''' Shadows the control's Tag so that every assignment, even of the same value, raises
    ''' Ontagchanged with the new value; hasChanges reads any non-empty Tag as a pending change.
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
    ''' <summary>
    ''' Kept False while LoadSettings fills the list, so changeIndex ignores the selection events
    ''' raised during loading.
    ''' </summary>
    Private mbFirst As Boolean
    Private mbChanged As Boolean = False
    Private pErrmsg As String = ""

    ''' <summary>
    ''' Mirrors lbItems by position; RemoveFromList relies on SelectedIndex addressing the same
    ''' entry in both.
    ''' </summary>
    Private pLibraries As New Libraries
    Private ctlMain As SongListEdit
    ''' <summary>
    ''' NewLibrary leaves its choice in curLibrary. A name already listed is only selected, never
    ''' added twice. ListBox.FindStringExact ignores case, so "hymns" counts as a duplicate of
    ''' "Hymns".
    ''' </summary>
    Public Sub AddToList() Implements iSongEditorPanel.AddToList
        NewLibrary.ShowDialog()
        If NewLibrary.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim ix As Integer = ctlMain.lbItems.FindStringExact(curLibrary.LibName)
            If ix <> -1 Then
                ctlMain.lbItems.SetSelected(ix, True)
            Else
                ctlMain.lbItems.Items.Add(curLibrary.LibName)
                pLibraries.Add(curLibrary)
                mbChanged = True
                Me.Tag = "changed"

            End If
        End If
    End Sub
    ''' <summary>
    ''' Once loading has finished, Remove is enabled exactly when an item is selected.
    ''' </summary>
    Public Sub changeIndex() Implements iSongEditorPanel.changeIndex
        If mbFirst Then
            If ctlMain.lbItems.SelectedItem() IsNot Nothing Then
                ctlMain.btnRemove.Enabled = True
            Else
                ctlMain.btnRemove.Enabled = False
            End If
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

    ''' <summary>
    ''' The flag is sticky: once any non-empty Tag has been seen, later calls keep returning True.
    ''' </summary>
    Public Function hasChanges() As Boolean Implements iSongEditorPanel.hasChanges
        If Me.Tag <> "" Then
            mbChanged = True
        End If
        Return mbChanged
    End Function

    Public Function IsValid() As Boolean Implements iSongEditorPanel.IsValid
        Return True
    End Function

    Public Sub LoadSettings() Implements iSongEditorPanel.LoadSettings
        mbFirst = False
        Dim [lib] As Library
        ' Raises Ontagchanged twice and leaves Tag empty, so hasChanges does not report a change
        ' carried over from before the reload.
        Me.Tag = New System.Object
        Me.Tag = ""
        ctlMain.lbItems.Items.Clear()
        ' For a new song while a specific library is current, that library is added up front and
        ' counted as a change, so Save writes it even if the user adds nothing.
        If Not mbEdit And CurrentUser.currentLibrary <> getLangString("All Songs") Then
            Try
                curLibrary = New Library
                With curLibrary
                    .LibName = CurrentUser.currentLibrary
                    .librarySongNo = ""
                    .BookName = CurrentUser.currentLibrary
                    ctlMain.lbItems.Items.Add(curLibrary.LibName)
                    pLibraries.Add(curLibrary)
                    mbChanged = True
                End With
            Catch ex As Exception
            End Try
        End If
        ' Each stored library is copied into a new Library, so edits in this panel leave the
        ' song's own list untouched until updateMySong.
        If mySong.mySongLibraries.Count > 0 Then
            For i As Integer = 0 To mySong.mySongLibraries.Count - 1
                [lib] = New Library
                With [lib]
                    .librarySongNo = mySong.mySongLibraries.Item(i).librarySongNo
                    .BookName = mySong.mySongLibraries.Item(i).BookName
                    .LibName = mySong.mySongLibraries.Item(i).LibName
                    ctlMain.lbItems.Items.Add([lib].LibName)
                    pLibraries.Add([lib])
                End With
            Next
        End If
        If ctlMain.lbItems.Items.Count = 0 Then ctlMain.btnRemove.Enabled = False
        mbFirst = True
    End Sub

    Public Property mySong() As Song Implements iSongEditorPanel.mySong
        Get
            Return pmySong
        End Get
        Set(value As Song)
            pmySong = value
        End Set
    End Property
    Public Sub RemoveFromList() Implements iSongEditorPanel.RemoveFromList
        If (ctlMain.lbItems.SelectedItem() Is Nothing) Then Exit Sub
        ' OrElse short-circuits, so the warning appears only when the selected entry's BookName is
        ' the user's current library. In that case removal goes ahead unless the user picks
        ' Cancel.
        If Not pLibraries.Item(ctlMain.lbItems.SelectedIndex).BookName = CurrentUser.currentLibrary OrElse
            ShowMessageBox("Warning! Removing the song from the current library" & ControlChars.NewLine &
                                        "will remove it from this song list.", getLangMessage("Confirm proceed"), "OK", "Cancel") <> Windows.Forms.DialogResult.Cancel Then

            ' pLibraries is updated first because removing the list box item changes
            ' SelectedIndex.
            pLibraries.Remove(pLibraries.Item(ctlMain.lbItems.SelectedIndex))
            ctlMain.lbItems.Items.Remove(ctlMain.lbItems.SelectedItem())
            If ctlMain.lbItems.Items.Count = 0 Then
                ctlMain.btnRemove.Enabled = False
            End If
            mbChanged = True
            Me.Tag = "changed"
        End If
    End Sub

    ''' <summary>
    ''' Replaces rather than merges. The song's SongBook rows are deleted, but only if the song had
    ''' libraries loaded, and then one row is inserted per held library. Example: a song in two
    ''' books with one removed gives a delete of both rows and one insert. A failed delete sets
    ''' pErrmsg, but the inserts still run.
    ''' </summary>
    Public Sub Save(ByVal cmd As VistaDB.Provider.VistaDBCommand) Implements iSongEditorPanel.Save
        If IsValid() Then
            pErrmsg = ""
            Try
                If mySong.mySongLibraries.Count > 0 Then
                    cmd.Parameters.Clear()
                    cmd.CommandText = "Delete from SongBook where SongID = " & mySong.SongID
                    cmd.CommandType = CommandType.Text
                    cmd.ExecuteNonQuery()
                End If
            Catch ex As Exception
                pErrmsg = "Error updating Libraries"
            End Try
            If (pLibraries.Count > 0) Then
                Try
                    With cmd
                        .Parameters.Clear()

                        .CommandType = CommandType.Text
                        Dim i As Integer
                        ' Parameters are cleared on each pass, because AddWithValue would
                        ' otherwise add a second set with the same names.
                        For i = 0 To pLibraries.Count - 1
                            .Parameters.Clear()
                            .CommandText = "Insert into SongBook(SongID, SongNo,BookName) values(@SongID, @SongNo, @BookName)"
                            .Parameters.AddWithValue("@SongID", mySong.SongID)
                            .Parameters.AddWithValue("@SongNo", pLibraries.Item(i).librarySongNo)
                            .Parameters.AddWithValue("@BookName", pLibraries.Item(i).BookName)
                            cmd.ExecuteNonQuery()
                        Next
                    End With
                Catch ex As Exception
                    pErrmsg = "Error updating Libraries"
                End Try
            End If
        End If
    End Sub

    Public Sub setAddParams(ByVal cmd As VistaDB.Provider.VistaDBCommand) Implements iSongEditorPanel.setAddParams
    End Sub

    ''' <summary>
    ''' Replaces the cached song's libraries, found in curSongs by SongID as a string, with the
    ''' Library objects held in pLibraries.
    ''' </summary>
    Public Sub updateMySong() Implements iSongEditorPanel.updateMySong
        Dim s As Song = CType(curSongs.Item(mySong.SongID.ToString()), Song)
        s.mySongLibraries.Clear()
        For i As Integer = 0 To pLibraries.Count - 1
            s.mySongLibraries.Add(pLibraries.Item(i))
        Next
        s = Nothing
    End Sub
    ''' <summary>
    ''' thisEdit tells LoadSettings whether an existing song is being edited. The list's buttons and
    ''' selection change are wired to the interface methods.
    ''' </summary>
    Public Sub New(ByVal thisEdit As Boolean, ByVal thisSong As Song)

        ' This call is required by the designer.
        InitializeComponent()
        Me.BackColor = CurrentUser.mainBackColour
        ' Add any initialization after the InitializeComponent() call.
        mbEdit = thisEdit
        pmySong = thisSong
        ctlMain = New SongListEdit
        Me.Controls.Add(ctlMain)
        ctlMain.Dock = DockStyle.Fill
        ctlMain.lblDesc.Text = ""
        ctlMain.btnAdd.Text = getLangString("Add to Library")
        ctlMain.btnRemove.Text = getLangString("Remove from Library")
        AddHandler ctlMain.btnAdd.Click, AddressOf Me.AddToList
        AddHandler ctlMain.btnRemove.Click, AddressOf Me.RemoveFromList
        AddHandler ctlMain.lbItems.SelectedIndexChanged, AddressOf changeIndex
    End Sub
    ''' <summary>
    ''' True when any held library's BookName matches the user's current library; the loop stops at
    ''' the first match.
    ''' </summary>
    Public Function inCurLibrary() As Boolean


        inCurLibrary = False
        For i As Integer = 0 To pLibraries.Count - 1
            If pLibraries(i).BookName = CurrentUser.currentLibrary Then
                inCurLibrary = True
                Exit For
            End If

        Next
    End Function

End Class
