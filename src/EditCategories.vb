' Edits the categories (topics) of one song, keeping the public pTopics collection in step with
' the list box of an embedded SongListEdit control. LoadSettings copies the song's topics into
' both, and the add and remove paths change both together, marking the panel changed through Tag.
' IsValid rebuilds the joined topic string. Save then rewrites the TopicLink rows and, in edit
' mode, the songs row's TopicList. updateMySong and setAddParams push that string into the cached
' song or an insert command.
Imports VistaDB
Imports VistaDB.Provider
Imports System.Data

Public Class EditCategories
    Implements iSongEditorPanel

    Private pmySong As Song
    Private mbEdit, mbSuccess As Boolean
    Private mbFirst As Boolean
    Private mbChanged As Boolean = False
    Private pErrmsg As String = ""
    Private ptopicstring As String = ""
    ''' <summary>
    ''' Kept in the same order as ctlMain.lbItems, so SelectedIndex also indexes this collection.
    ''' </summary>
    Public pTopics As New Song.SongTopics(0)
    Private ctlMain As SongListEdit
    Public Delegate Sub TagChangedEventHandler(ByVal sender As Object, ByVal e As TagEventArgs)
    Public Event Ontagchanged As TagChangedEventHandler

    Public Property strnewTopics() As String
        Get
            Dim res As String
            res = ptopicstring
            Return res
        End Get
        Set(ByVal value As String)
            ptopicstring = value
        End Set
    End Property



    ''' <summary>
    ''' Every assignment raises Ontagchanged. Edits store "changed", and LoadSettings ends with "",
    ''' which hasChanges reads as unedited.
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
        Newtopic.myparentform = Me
        Newtopic.ShowDialog()
    End Sub

    ''' <summary>
    ''' Reads the shared curTopic, so it must be set before the call. FindStringExact ignores case,
    ''' so a description already listed is only selected, never added twice.
    ''' </summary>
    Public Sub addthistopictolist()
        With ctlMain.lbItems
            Dim i As Integer = .FindStringExact(curTopic.TopicDesc)
            If i <> -1 Then
                .SetSelected(i, True)
            Else
                .Items.Add(curTopic.TopicDesc)
                pTopics.Add(curTopic)
                mbChanged = True
                Tag = "changed"
                i = .FindStringExact(curTopic.TopicDesc)
                If i <> -1 Then
                    .SetSelected(i, True)
                End If
            End If
        End With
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

    ''' <summary>
    ''' mbChanged is only ever set to True here, so once an edit is seen the result stays True.
    ''' </summary>
    Function hasChanges() As Boolean Implements iSongEditorPanel.hasChanges
        If Tag <> "" Then
            mbChanged = True
        End If
        Return mbChanged
    End Function

    ''' <summary>
    ''' Always returns True; it rebuilds ptopicstring, giving "" when no topics remain.
    ''' </summary>
    Public Function IsValid() As Boolean Implements iSongEditorPanel.IsValid
        If pTopics.Count = 0 Then
            ptopicstring = ""
        Else
            ptopicstring = myTopics(pTopics)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Topics are copied into new Topic objects, so removing one here leaves mySong.Topics
    ''' unchanged. Setting mbFirst at the end lets changeIndex manage the Remove button from then
    ''' on.
    ''' </summary>
    Sub LoadSettings() Implements iSongEditorPanel.LoadSettings
        mbFirst = False
        Tag = New Object
        Tag = ""
        pTopics = New Song.SongTopics(0)
        ctlMain.lbItems.Items.Clear()
        If mySong.Topics.Count > 0 Then
            For i As Integer = 0 To mySong.Topics.Count - 1
                Dim thisTopic As New Topic()
                thisTopic.TopicID = mySong.Topics(i).TopicID
                thisTopic.TopicDesc = mySong.Topics(i).TopicDesc
                ctlMain.lbItems.Items.Add(thisTopic.TopicDesc)
                pTopics.Add(thisTopic)
            Next
        End If
        If ctlMain.lbItems.Items.Count = 0 Then
            ctlMain.btnRemove.Enabled = False
        End If
        mbFirst = True
    End Sub

    ''' <summary>
    ''' The constructor builds the list control in code, docks it and wires its buttons and list
    ''' through relaxed delegate conversion.
    ''' </summary>
    Public Sub New(ByVal thisEdit As Boolean, ByVal thisSong As Song)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.BackColor = CurrentUser.mainBackColour
        mbEdit = thisEdit
        mySong = thisSong
        ctlMain = New SongListEdit
        Controls.Add(ctlMain)
        ctlMain.Dock = DockStyle.Fill
        ctlMain.lblDesc.Text = ""
        ctlMain.btnAdd.Text = getLangString("Add category")
        ctlMain.btnRemove.Text = getLangString("Delete category")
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
            ' The topic is removed from pTopics before the list item, while SelectedIndex still
            ' refers to the chosen row.
            pTopics.Remove(pTopics(ctlMain.lbItems.SelectedIndex))
            ctlMain.lbItems.Items.Remove(ctlMain.lbItems.SelectedItem)
            ctlMain.lbItems.Items.Remove(ctlMain.lbItems.SelectedItem)
            If ctlMain.lbItems.Items.Count = 0 Then
                ctlMain.btnRemove.Enabled = False
            End If
            mbChanged = True
            Tag = "changed"
        End If
    End Sub

    ''' <summary>
    ''' Each step clears the command's parameters first. Existing TopicLink rows are deleted, each
    ''' topic is re-added through AddSongTopic, and in edit mode the songs row is updated. Errors
    ''' are caught and stored as plain text in pErrmsg.
    ''' </summary>
    Sub Save(ByVal cmd As VistaDBCommand) Implements iSongEditorPanel.Save
        If IsValid() Then
            pErrmsg = ""
            Try
                ' The delete is skipped when the song's stored topic list is empty.
                If mySong.Topics.Count > 0 Then
                    cmd.Parameters.Clear()
                    cmd.CommandText = "Delete from TopicLink where SongID = @SongID"
                    cmd.CommandType = CommandType.Text
                    cmd.Parameters.Add("@SongID", VistaDBType.Int)
                    cmd.Parameters("@SongID").Value = mySong.SongID
                    cmd.ExecuteNonQuery()
                End If
            Catch ex As Exception
                pErrmsg = "Error updating Categories"
            End Try
            If pTopics.Count > 0 Then
                Try
                    With cmd
                        .Parameters.Clear()
                        .CommandText = "AddSongTopic"
                        .CommandType = CommandType.StoredProcedure
                        .Parameters.Add("@SongID", VistaDBType.Int)
                        .Parameters("@SongID").Value = mySong.SongID
                        .Parameters.Add("@TopicID", VistaDBType.Int)
                        ' @SongID is set once, and @TopicID is reassigned per topic, giving one
                        ' execution per topic.
                        For i As Integer = 0 To pTopics.Count - 1
                            .Parameters("@TopicID").Value = pTopics(i).TopicID
                            cmd.ExecuteNonQuery()
                        Next
                    End With
                Catch
                    pErrmsg = "Error updating Categories"
                End Try
            End If
            ' Runs only when no earlier step recorded an error and the panel edits an existing
            ' song.
            If pErrmsg = "" And mbEdit Then
                With cmd
                    Try
                        .Parameters.Clear()
                        .CommandText = "Update songs set maintdate = GETDATE(), TopicList = @TopicList where SongID = @SongID"
                        cmd.CommandType = CommandType.Text
                        .Parameters.Add("@TopicList", VistaDBType.NVarChar)
                        .Parameters("@TopicList").Value = ptopicstring
                        .Parameters.Add("@SongID", VistaDBType.Int)
                        .Parameters("@SongID").Value = mySong.SongID
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        pErrmsg = "Error updating Categories"
                    End Try
                End With
            End If
        End If
    End Sub

    Public Sub changeIndex() Implements iSongEditorPanel.changeIndex
        ' Acts only after LoadSettings has set mbFirst, enabling Remove only while a row is
        ' selected.
        If mbFirst Then
            If ctlMain.lbItems.SelectedItem IsNot Nothing Then
                ctlMain.btnRemove.Enabled = True
            Else
                ctlMain.btnRemove.Enabled = False
            End If
        End If
    End Sub

    Sub updateMySong() Implements iSongEditorPanel.updateMySong
        ' Writes to the song held in curSongs under the SongID text key. ptopicstring must already
        ' be rebuilt by IsValid or Save.
        With CType(curSongs(mySong.SongID.ToString), Song)
            .Topics.Clear()
            For i As Integer = 0 To pTopics.Count - 1
                .Topics.Add(pTopics(i))
            Next
            .TopicStr = ptopicstring
        End With
    End Sub

    Sub setAddParams(ByVal cmd As VistaDBCommand) Implements iSongEditorPanel.setAddParams
        IsValid()
        cmd.Parameters("@TopicList").Value = ptopicstring

    End Sub
End Class
