' Panel for editing the Bible references attached to a song. LoadSettings copies the song's
' references into the working list pBible and into the list box, and the two are kept in the same
' order. The add and remove buttons change both collections and set Tag to "changed", which raises
' Ontagchanged and is what hasChanges reads. IsValid builds the reference text, and Save and
' updateMySong then use it. Save replaces the song's BibleLink rows and, when editing, updates the
' song row.
Imports MibeVel.LanguageStrings

Public Class EditBibleRefs
    Implements iSongEditorPanel

    ''' <summary>
    ''' Raised on every Tag assignment, even when the value is the same.
    ''' </summary>
    Public Delegate Sub TagChangedEventHandler(ByVal sender As Object, ByVal e As TagEventArgs)
    Public Event Ontagchanged As TagChangedEventHandler
    Private pmySong As Song
    Private mbEdit As Boolean
    Private mbSuccess As Boolean = False
    ''' <summary>
    ''' Stays False while LoadSettings fills the list box, so changeIndex ignores the selection
    ''' events that loading fires.
    ''' </summary>
    Private mbFirst As Boolean
    Private mbChanged As Boolean = False
    Private pErrmsg As String = ""
    ''' <summary>
    ''' Holds one entry for each list box item, in the same order, so a list SelectedIndex also
    ''' indexes this list.
    ''' </summary>
    Private pBible As New Song.SongBiblerefs(0)
    Private pBiblestring As String = ""
    Private ctlMain As SongListEdit

    ''' <summary>
    ''' Shadows Control.Tag so that listeners hear about each assignment. The string "changed" means
    ''' there are unsaved edits, and "" means a clean load.
    ''' </summary>
    Public Shadows Property Tag() As Object
        Set(ByVal value As Object)
            MyBase.Tag = value
            Dim tAR As New TagEventArgs(value)
            RaiseEvent Ontagchanged(Me, tAR)
        End Set
        Get
            Return MyBase.Tag
        End Get
    End Property
    ''' <summary>
    ''' Shows a wait cursor around the modal AddBible dialog and gives the dialog this panel through
    ''' myparentform.
    ''' </summary>
    Public Sub AddToList() Implements iSongEditorPanel.AddToList

        Me.Cursor = Cursors.WaitCursor
        AddBible.myparentform = Me
        AddBible.ShowDialog()
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' The display string is the duplicate key. A reference already in the list is only selected. A
    ''' new one goes into both the list box and pBible and marks the panel changed. The index is
    ''' looked up again after the add instead of being taken as the last position.
    ''' </summary>
    Public Sub AddBiblerefToList()
        With ctlMain.lbItems
            Dim iIndex As Integer
            iIndex = .FindStringExact(curBible.BibleString)
            If iIndex <> -1 Then 'already in list
                .SetSelected(iIndex, True)
            Else

                .Items.Add(curBible.BibleString)
                pBible.Add(curBible)
                mbChanged = True
                Tag = "changed"
                iIndex = .FindStringExact(curBible.BibleString)
                If iIndex <> -1 Then 'set focus to added item
                    .SetSelected(iIndex, True)
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Enables Remove only while an item is selected, once loading has finished.
    ''' </summary>
    Public Sub changeIndex() Implements iSongEditorPanel.changeIndex
        If mbFirst Then
            If (ctlMain.lbItems.SelectedItem IsNot Nothing) Then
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
        Set(ByVal errmsg As String)
            pErrmsg = errmsg
        End Set
    End Property

    ''' <summary>
    ''' Any non-empty Tag, such as "changed", turns mbChanged on. No shown code ever turns it off
    ''' again.
    ''' </summary>
    Public Function hasChanges() As Boolean Implements iSongEditorPanel.hasChanges
        If Me.Tag <> "" Then
            mbChanged = True
        End If
        Return mbChanged
    End Function
    ''' <summary>
    ''' Always returns True. Its real work is refreshing pBiblestring: an empty list gives "",
    ''' otherwise the text comes from myBibleRefs.
    ''' </summary>
    Public Function IsValid() As Boolean Implements iSongEditorPanel.IsValid
        If pBible.Count = 0 Then
            pBiblestring = ""
        Else
            pBiblestring = myBibleRefs(pBible)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Copies each field into new Bible objects, so edits to pBible leave the song's own list alone
    ''' until updateMySong runs. Tag is set twice, so listeners get two events, and the last one is
    ''' "".
    ''' </summary>
    Public Sub LoadSettings() Implements iSongEditorPanel.LoadSettings
        mbFirst = False
        Me.Tag = New Object
        Me.Tag = ""
        pBible = New Song.SongBiblerefs(0)
        ctlMain.lbItems.Items.Clear()
        Dim thisBibleref As Bible
        With pmySong
            If .mySongBiblerefs.Count > 0 Then
                For ctr As Integer = 0 To .mySongBiblerefs.Count - 1
                    thisBibleref = New Bible
                    thisBibleref.BookID = .mySongBiblerefs(ctr).BookID
                    thisBibleref.BookDesc = .mySongBiblerefs(ctr).BookDesc
                    thisBibleref.Chapter = .mySongBiblerefs(ctr).Chapter
                    thisBibleref.Verses = .mySongBiblerefs(ctr).Verses
                    thisBibleref.BibleString = .mySongBiblerefs(ctr).BibleString
                    ctlMain.lbItems.Items.Add(thisBibleref.BibleString)
                    pBible.Add(thisBibleref)
                Next
            End If
        End With
        If ctlMain.lbItems.Items.Count = 0 Then
            ctlMain.btnRemove.Enabled = False
        End If
        mbFirst = True
    End Sub
    Public Property mySong() As Song Implements iSongEditorPanel.mySong
        Get
            Return pmySong
        End Get
        Set(ByVal mSng As Song)
            pmySong = mSng
        End Set

    End Property
    ''' <summary>
    ''' Removes the pBible entry at SelectedIndex before the list item, because removing the item
    ''' first would change or clear that index.
    ''' </summary>
    Public Sub RemoveFromList() Implements iSongEditorPanel.RemoveFromList

        Dim lst As ListBox = ctlMain.lbItems
        If (lst.SelectedItem IsNot Nothing) Then
            pBible.Remove(pBible(lst.SelectedIndex))
            lst.Items.Remove(lst.SelectedItem)
            mbChanged = True
            Tag = "changed"
            If lst.Items.Count = 0 Then
                ctlMain.btnRemove.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Errors are not thrown. Each failure sets pErrmsg, and callers check errormessage afterwards.
    ''' </summary>
    Public Sub Save(ByVal cmd As VistaDB.Provider.VistaDBCommand) Implements iSongEditorPanel.Save
        If Me.IsValid Then
            pErrmsg = ""

            Try
                ' Old BibleLink rows are deleted only when the song object's own reference list is
                ' non-empty.
                If Me.mySong.mySongBiblerefs.Count > 0 Then
                    cmd.Parameters.Clear()
                    cmd.CommandText = "Delete from BibleLink where SongID = " & Me.mySong.SongID
                    cmd.CommandType = CommandType.Text
                    cmd.ExecuteNonQuery()
                End If
            Catch ex As Exception
                pErrmsg = "Error updating Bible references"
            End Try

        End If
        With cmd
            If pBible.Count > 0 Then
                Try
                    .Parameters.Clear()
                    .CommandType = CommandType.Text
                    ' Parameters are cleared for each row. With two references, two INSERTs run,
                    ' each with the same SongID.
                    For ctr As Integer = 0 To pBible.Count - 1
                        .Parameters.Clear()
                        .CommandText = "Insert into BibleLink(BookID, SongID, Chapter, Verses) values(@BookID, @SongID, @Chapter, @Verses)"
                        .Parameters.AddWithValue("@BookID", pBible.Item(ctr).BookID)
                        .Parameters.AddWithValue("@SongID", mySong.SongID)
                        .Parameters.AddWithValue("@Chapter", pBible.Item(ctr).Chapter)
                        .Parameters.AddWithValue("@Verses", pBible.Item(ctr).Verses)
                        cmd.ExecuteNonQuery()
                    Next
                Catch ex As Exception
                    pErrmsg = "Error updating Bible references"
                End Try
            End If
                ' The songs row is updated only when editing and when no earlier step failed.
                ' Apostrophes are doubled so that the text stays inside the SQL literal.
                If pErrmsg = "" And mbEdit Then
                    Try
                        'Update maintdate
                        .Parameters.Clear()
                        .CommandText = "Update songs set maintdate = GETDATE(), Bibleref = '" & _
                        Replace(pBiblestring, "'", "''") & "' where SongID = " & mySong.SongID
                        cmd.CommandType = CommandType.Text
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        pErrmsg = "Error updating Bible references"
                    End Try
                End If
        End With
    End Sub
    Public Sub setAddParams(ByVal cmd As VistaDB.Provider.VistaDBCommand) Implements iSongEditorPanel.setAddParams
        cmd.Parameters("@Bibleref").Value = myBibleRefs(pBible)
    End Sub
    ''' <summary>
    ''' Copies pBible back into the song. BibleRefstr takes pBiblestring, which IsValid sets, so
    ''' IsValid should run first or the text will be stale.
    ''' </summary>
    Public Sub updateMySong() Implements iSongEditorPanel.updateMySong
        With mySong
            .mySongBiblerefs.Clear()
            For ctr As Integer = 0 To pBible.Count - 1
                .mySongBiblerefs.Add(pBible(ctr))
            Next
            .BibleRefstr = pBiblestring
        End With
    End Sub
    ''' <summary>
    ''' thisEdit decides whether Save updates the songs row. The shared SongListEdit control is
    ''' placed at the top-left, given localized labels, and has its buttons and selection event
    ''' wired to this panel.
    ''' </summary>
    Public Sub New(ByVal thisEdit As Boolean, ByVal thisSong As Song)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        mbEdit = thisEdit
        Me.mySong = thisSong
        ctlMain = New SongListEdit
        Me.Controls.Add(ctlMain)
        ctlMain.Top = 0
        ctlMain.Left = 0
        ctlMain.lblDesc.Text = getLangString("Edit Bible references")
        ctlMain.btnAdd.Text = getLangString("Add reference")
        ctlMain.btnRemove.Text = getLangString("Delete reference")
        AddHandler ctlMain.btnAdd.Click, AddressOf AddToList
        AddHandler ctlMain.btnRemove.Click, AddressOf RemoveFromList
        AddHandler ctlMain.lbItems.SelectedIndexChanged, AddressOf changeIndex
        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class
