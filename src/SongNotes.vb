' A notes window for one song shows thisSong's notes in a rich text box and switches between
' read-only and edit mode through EditNotes, which keeps mbEdit and the toolbar buttons in step.
' Saving writes the text to the Songs row for the song's SongID. Only when exactly one row changes
' does it copy the text into the cached Song in curSongs and leave edit mode. Hiding, by the
' toolbar or the N key, first offers to save changed text and then restores thisSong.Notes.
Imports VistaDB.Provider

Public Class SongNotes
    Public thisSong As Song
    Public mbEdit As Boolean

    ''' <summary>
    ''' Save and Cancel are enabled only while editing, and Edit only while not, so the buttons
    ''' always match mbEdit.
    ''' </summary>
    Sub EditNotes(ByVal bVal As Boolean)
        mbEdit = bVal
        tsSave.Enabled = bVal
        tsCancelEdit.Enabled = bVal
        tsEditNotes.Enabled = Not bVal
        rtbNotes.ReadOnly = Not bVal
    End Sub

    Private Sub tsSave_Click(sender As System.Object, e As System.EventArgs) Handles tsSave.Click
        SaveNotes()
    End Sub

    Private Sub tsEditNotes_Click(sender As Object, e As EventArgs) Handles tsEditNotes.Click
        EditNotes(True)
        rtbNotes.Focus()
    End Sub


    Private Sub tsCancelEdit_Click(sender As System.Object, e As System.EventArgs) Handles tsCancelEdit.Click
        CancelEdit()
    End Sub
    Private Sub SaveNotes()
        Dim b As Boolean = False
        Using cn As New VistaDBConnection(dbConnections.curConString)
            cn.Open()
            Dim cmd As VistaDBCommand = cn.CreateCommand()
            Try
                'Update the library with the new value 
                cmd.CommandText = "Update Songs set Notes = @Notes where SongID = @SongID"
                cmd.CommandType = CommandType.Text
                With cmd
                    .Parameters.Add("@SongID", VistaDB.VistaDBType.Int)
                    .Parameters.Add("@Notes", VistaDB.VistaDBType.Text)
                    .Parameters("@SongID").Value = thisSong.SongID
                    .Parameters("@Notes").Value = rtbNotes.Text.ToString
                End With
                ' A row count other than one, such as 0 for an unknown SongID, leaves b False with
                ' no message, so the cache and edit mode stay as they were.
                If cmd.ExecuteNonQuery() = 1 Then
                    b = True
                End If

            Catch ex As Exception
                b = False
                ShowMessageBox(ex.Message, "Error", "OK", "")
            End Try
            cn.Close()
        End Using
        If b Then
            ' The cached Song is found by the SongID converted to a string key, for example 42
            ' becomes "42".
            DirectCast(curSongs.item(thisSong.SongID.ToString), Song).Notes = rtbNotes.Text.ToString
            EditNotes(False)

        End If

    End Sub
    Sub CancelEdit()
        EditNotes(False)
        rtbNotes.Text = thisSong.Notes
    End Sub

    Private Sub SongNotes_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' While the box has focus in edit mode, N is left alone so it can be typed into the notes.
        If Not (rtbNotes.Focused And mbEdit) Then
            If e.KeyCode = Keys.N Then
                e.SuppressKeyPress = True
                HideForm()
                Me.Hide()
            End If
        End If
    End Sub

    Private Sub SongNotes_Load(sender As Object, e As EventArgs) Handles Me.Load
        mbEdit = False
        AddHandler rtbNotes.LinkClicked, AddressOf rtbLink_Clicked
    End Sub
    Private Sub tsHide_Click(sender As Object, e As EventArgs) Handles tsHide.Click
        HideForm()
        Me.Hide()
    End Sub
    Private Sub HideForm()
        If mbEdit Then
            If Not rtbNotes.Text = thisSong.Notes Then
                ' save changes
                If ShowMessageBox("Save changes?", "Save changes?", "Yes", "No") = System.Windows.Forms.DialogResult.OK Then
                    SaveNotes()
                End If
            End If
            CancelEdit()
        End If
    End Sub

End Class
