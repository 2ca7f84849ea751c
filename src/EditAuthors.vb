' Edits the list of authors attached to one song, keeping a working collection (pAuthors) in step
' with the list box of an embedded SongListEdit control. LoadSettings copies the song's authors
' into both. AddThisAuthor and RemoveFromList change both together and set Tag to "changed", which
' raises Ontagchanged. IsValid rebuilds the joined author text that Save, updateMySong and
' setAddParams use. Save rewrites the song's AuthorLink rows through the caller's VistaDB command
' and, in edit mode, also updates the songs row.
Imports VistaDB
Imports VistaDB.Provider
Public Class EditAuthors
    Implements iSongEditorPanel

    Private pmySong As Song
    Private mbEdit, mbSuccess As Boolean
    Private mbFirst As Boolean
    Private mbChanged As Boolean = False
    Private pErrmsg As String = ""
    ''' <summary>
    ''' Kept in the same order as ctlMain.lbItems, so a list box index also indexes this collection.
    ''' </summary>
    Dim pAuthors As New Authors
    ''' <summary>
    ''' Joined author text, current only after IsValid has rebuilt it from pAuthors.
    ''' </summary>
    Private pAuthorstring As String = ""
    Private WithEvents ctlMain As SongListEdit
    Public Delegate Sub TagChangedEventHandler(ByVal sender As Object, ByVal e As TagEventArgs)
    Public Event Ontagchanged As TagChangedEventHandler

    Public Property strNewAuthors() As String
        Get
            Dim res As String
            res = pAuthorstring
            Return res
        End Get
        Set(ByVal value As String)
            pAuthorstring = value
        End Set
    End Property

    ''' <summary>
    ''' Hides the base Tag so that every assignment raises Ontagchanged, even one that repeats the
    ''' current value.
    ''' </summary>
    Public Shadows Property Tag() As Object
        Get
            Return (MyBase.Tag)
        End Get
        Set(ByVal value As Object)
            MyBase.Tag = value
            Dim thisEvArgs As TagEventArgs
            thisEvArgs = New TagEventArgs(value)
            RaiseEvent Ontagchanged(Me, thisEvArgs)
        End Set
    End Property

    Public Sub AddToList() Implements iSongEditorPanel.AddToList
        Cursor = Cursors.WaitCursor
        NewAuthor.myparentform = Me
        NewAuthor.ShowDialog()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reads the author from the shared curAuthor, so curAuthor must be set before the call.
    ''' FindStringExact ignores case, so adding "amy lee" when "Amy Lee" is listed only selects the
    ''' existing row and changes nothing.
    ''' </summary>
    Public Sub AddThisAuthor()
        Dim i As Integer = ctlMain.lbItems.FindStringExact(curAuthor.AuthorName)
        If i <> -1 Then
            ctlMain.lbItems.SetSelected(i, True)
        Else
            ctlMain.lbItems.Items.Add(curAuthor.AuthorName)
            pAuthors.Add(curAuthor)
            mbChanged = True
            Tag = "changed"
            ' The name is looked up again so the selection lands on the new row wherever the list
            ' box placed it.
            i = ctlMain.lbItems.FindStringExact(curAuthor.AuthorName)
            If i <> -1 Then
                ctlMain.lbItems.SetSelected(i, True)
            End If
            ctlMain.btnRemove.Enabled = True
        End If
    End Sub
    Public Property errormessage() As String Implements iSongEditorPanel.errormessage
        Get
            Dim res As String
            res = pErrmsg
            Return res
        End Get
        Set(ByVal Value As String)
            pErrmsg = Value
        End Set
    End Property

    Function hasChanges() As Boolean Implements iSongEditorPanel.hasChanges
        ' mbChanged is only ever set to True in this class, so once an edit is seen the panel
        ' keeps reporting changes.
        If Tag <> "" Then
            mbChanged = True
        End If
        Return mbChanged
    End Function

    ''' <summary>
    ''' Always returns True. Its effect is to rebuild pAuthorstring: "" for an empty list, otherwise
    ''' the text myAuthors builds from pAuthors.
    ''' </summary>
    Public Function IsValid() As Boolean Implements iSongEditorPanel.IsValid
        If pAuthors.Count = 0 Then
            pAuthorstring = ""
        Else
            pAuthorstring = myAuthors(pAuthors)
        End If
        Return True
    End Function

    Sub LoadSettings() Implements iSongEditorPanel.LoadSettings
        mbFirst = False
        Tag = New Object
        Tag = ""
        Dim thisAuthor As Author
        ' Fresh Author objects are copied field by field from the song, so adding or removing here
        ' leaves mySong.mySongAuthors untouched.
        pAuthors = New Authors
        ctlMain.lbItems.Items.Clear()
        With mySong
            If .mySongAuthors.Count > 0 Then
                For i As Integer = 0 To .mySongAuthors.Count - 1
                    thisAuthor = New Author
                    thisAuthor.AuthorID = .mySongAuthors(i).AuthorID
                    thisAuthor.AuthorName = .mySongAuthors(i).AuthorName
                    thisAuthor.Forename = .mySongAuthors(i).Forename
                    thisAuthor.Surname = .mySongAuthors(i).Surname
                    ctlMain.lbItems.Items.Add(thisAuthor.AuthorName)
                    pAuthors.Add(thisAuthor)
                Next
            End If
        End With
        If ctlMain.lbItems.Items.Count = 0 Then
            ctlMain.btnRemove.Enabled = False
        End If
        mbFirst = False

    End Sub

    ''' <summary>
    ''' The list control is built in code and docked to fill the panel. AddHandler accepts the
    ''' parameterless AddToList, RemoveFromList and changeIndex through relaxed delegate conversion.
    ''' </summary>
    Public Sub New(ByVal thisEdit As Boolean, ByVal thisSong As Song)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.BackColor = CurrentUser.mainBackColour
        mbEdit = thisEdit
        pmySong = thisSong
        ctlMain = New SongListEdit
        Controls.Add(ctlMain)
        ctlMain.Dock = DockStyle.Fill
        ctlMain.lblDesc.Text = ""
        ctlMain.btnAdd.Text = getLangString("Add author")
        ctlMain.btnRemove.Text = getLangString("Delete author")
        ' Add any initialization after the InitializeComponent() call.
        AddHandler ctlMain.btnAdd.Click, AddressOf AddToList
        AddHandler ctlMain.btnRemove.Click, AddressOf RemoveFromList
        AddHandler ctlMain.lbItems.SelectedIndexChanged, AddressOf changeIndex
    End Sub

    Public Property mySong() As Song Implements iSongEditorPanel.mySong
        Get
            Dim res As Song
            res = pmySong
            Return res
        End Get
        Set(ByVal Value As Song)
            pmySong = Value
        End Set
    End Property

    Public Sub RemoveFromList() Implements iSongEditorPanel.RemoveFromList
        If ctlMain.lbItems.SelectedItem IsNot Nothing Then
            ' The author is removed from pAuthors first, while SelectedIndex still points at the
            ' row, because removing the list box item changes the selection.
            pAuthors.Remove(pAuthors(ctlMain.lbItems.SelectedIndex))
            ctlMain.lbItems.Items.Remove(ctlMain.lbItems.SelectedItem)
            If ctlMain.lbItems.Items.Count = 0 Then
                ctlMain.btnRemove.Enabled = False
            End If
            mbChanged = True
            Tag = "changed"
        End If
    End Sub
    ''' <summary>
    ''' Each step clears the command's parameters first. The song's AuthorLink rows are deleted, one
    ''' row per author is re-added through AddSongAuthor, and in edit mode the songs row is updated.
    ''' Failures are caught into pErrmsg, and later steps are skipped once it is set.
    ''' </summary>
    Sub Save(ByVal cmd As VistaDBCommand) Implements iSongEditorPanel.Save
        If IsValid() Then
            pErrmsg = ""
            Try
                If mySong.mySongAuthors.Count > 0 Then
                    cmd.Parameters.Clear()
                    cmd.CommandText = "Delete from AuthorLink where SongID = @SongID"
                    cmd.CommandType = CommandType.Text
                    cmd.Parameters.Add("@SongID", VistaDBType.Int)
                    cmd.Parameters("@SongID").Value = mySong.SongID
                    cmd.ExecuteNonQuery()
                End If
            Catch ex As Exception
                pErrmsg = getLangTitleMsg("Error updating Authors")
            End Try
            If pAuthors.Count > 0 And pErrmsg = "" Then
                Try
                    With cmd
                        .Parameters.Clear()
                        .CommandText = "AddSongAuthor"
                        .CommandType = CommandType.StoredProcedure
                        .Parameters.Add("@AuthorID", VistaDBType.Int)
                        .Parameters.Add("@SongID", VistaDBType.Int)
                        .Parameters("@SongID").Value = mySong.SongID
                        ' @SongID stays fixed while @AuthorID changes each pass, so three authors
                        ' give three executions.
                        For i As Integer = 0 To pAuthors.Count - 1
                            .Parameters("@AuthorID").Value = pAuthors(i).AuthorID
                            cmd.ExecuteNonQuery()
                        Next
                    End With
                Catch
                    pErrmsg = getLangTitleMsg("Error updating Authors")
                End Try
            End If
            If pErrmsg = "" And mbEdit Then
                With cmd
                    Try
                        .Parameters.Clear()
                        .CommandText = "Update songs set maintdate = GETDATE(), Author = @Author where SongID = @SongID"
                        cmd.CommandType = CommandType.Text
                        .Parameters.Add("@Author", VistaDBType.NVarChar)
                        .Parameters("@Author").Value = pAuthorstring
                        .Parameters.Add("@SongID", VistaDBType.Int)
                        .Parameters("@SongID").Value = mySong.SongID
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        pErrmsg = getLangTitleMsg("Error updating Authors")
                    End Try
                End With
            End If
        End If
    End Sub

    Public Sub changeIndex() Implements iSongEditorPanel.changeIndex
        If mbFirst Then
            If ctlMain.lbItems.SelectedItem IsNot Nothing Then
                ctlMain.btnRemove.Enabled = True
            Else
                ctlMain.btnRemove.Enabled = False
            End If
        End If

    End Sub
    Sub updateMySong() Implements iSongEditorPanel.updateMySong
        ' Writes to the song stored in curSongs under the SongID text key. pAuthorstring must
        ' already be current, so IsValid or Save has to run first.
        With CType(curSongs(mySong.SongID.ToString), Song)
            .mySongAuthors.Clear()
            For i As Integer = 0 To pAuthors.Count - 1
                .mySongAuthors.Add(pAuthors(i))
            Next
            .Author = pAuthorstring
        End With
    End Sub
    Sub setAddParams(ByVal cmd As VistaDBCommand) Implements iSongEditorPanel.setAddParams
        IsValid()
        With cmd
            ' A 130-character string becomes its first 97 characters plus "...", exactly 100. The
            ' command must already hold @Author.
            If pAuthorstring.Length > 100 Then
                .Parameters("@Author").Value = Mid(pAuthorstring, 1, 97) & "..."
            Else
                .Parameters("@Author").Value = pAuthorstring
            End If
        End With
    End Sub

End Class
