' Lists the authors held in a VistaDB database and lets the user add, rename or delete them
' through a popup editor. The list is filled through a table adapter when the form loads. Add and
' Edit set the mode flag and the current author ID, then fill and show the popup; Save checks the
' surname and calls SaveChanges, which either calls a stored procedure or updates the row and
' rewrites the author text in linked songs. After each successful write, refreshList refills the
' list and reselects the affected author by ID. Remove deletes only when VistaDBConn.AuthorUsed
' reports the author unused.
Option Explicit On
Imports VistaDB
Imports VistaDB.Provider

Public Class ManageAuthors

    Dim mbChanged As Boolean = False
    ''' <summary>
    ''' True while the popup holds a new author. It is set by btnAdd, cleared by btnEdit and after
    ''' SaveChanges. It chooses the insert or update path and whether the forename is preselected on
    ''' focus.
    ''' </summary>
    Dim mbAdd As Boolean = False
    ''' <summary>
    ''' Holds "forename surname" captured when editing starts; it is the text searched for when a
    ''' rename is pushed into songs.
    ''' </summary>
    Dim strOrigAuthor As String
    Dim strNewAuthor As String
    Dim dv As DataView
    ''' <summary>
    ''' The author being edited or removed, or the new identity after an add; refreshList reselects
    ''' the list row by this value.
    ''' </summary>
    Dim thisAuthorID As Integer

    Private Sub SaveChanges()
        Try
            Using vistaConn As New VistaDBConnection(dbConnections.curConString)
                Dim cmdMain As New VistaDBCommand
                vistaConn.Open()
                cmdMain.Connection = vistaConn

                If mbAdd = True Then
                    Try
                        cmdMain.CommandText = "AddAuthor"
                        cmdMain.CommandType = CommandType.StoredProcedure
                        With cmdMain
                            .Parameters.Add("@Surname", VistaDBType.NVarChar)
                            .Parameters.Add("@Forename", VistaDBType.NVarChar)
                            ' Output parameter that carries the new AuthorID back from AddAuthor.
                            .Parameters.Add("@Identity", SqlDbType.Int)
                            .Parameters("@Identity").Direction = ParameterDirection.Output
                        End With
                        cmdMain.Parameters("@Surname").Value = Trim(tbSurname.Text)
                        cmdMain.Parameters("@Forename").Value = Trim(tbforename.Text)
                        ' Any non-negative result counts as success here, and only then is the
                        ' returned identity read.
                        If cmdMain.ExecuteNonQuery >= 0 Then
                            thisAuthorID = CInt(cmdMain.Parameters("@Identity").Value)
                            refreshList()
                        End If
                    Catch ex As Exception
                        gMsgResult = ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
                    End Try
                Else
                    Try
                        ' Built in the same "forename surname" form as strOrigAuthor so the text
                        ' replace can match. For example, renaming "John Smith" to "Jon Smith"
                        ' turns a song author of "John Smith & Ann Lee" into "Jon Smith & Ann
                        ' Lee".
                        strNewAuthor = Trim(tbforename.Text) + " " + Trim(tbSurname.Text)
                        cmdMain.CommandText = "Update Author set forename = @Forename, surname = @Surname where AuthorID = " & thisAuthorID
                        cmdMain.CommandType = CommandType.Text
                        With cmdMain
                            .Parameters.Add("@Forename", VistaDBType.NVarChar)
                            .Parameters.Add("@Surname", VistaDBType.NVarChar)
                        End With
                        cmdMain.Parameters("@Forename").Value = Trim(tbforename.Text)
                        cmdMain.Parameters("@Surname").Value = Trim(tbSurname.Text)
                        ' The rename is pushed into songs only when exactly one author row was
                        ' updated.
                        If cmdMain.ExecuteNonQuery = 1 Then

                            ' Only songs linked to this author through authorlink are changed, and
                            ' every occurrence of the old name inside their author text is
                            ' replaced.
                            cmdMain.CommandText = "Update songs set author = replace(author, @OrigAuthor, @NewAuthor) where songID in(Select SongID from authorlink where authorID = " & thisAuthorID & ")"
                            ' The command object is reused, so the update's @Forename and @Surname
                            ' must be cleared before the new parameters are added.
                            cmdMain.Parameters.Clear()
                            With cmdMain
                                .Parameters.Add("@OrigAuthor", VistaDBType.NVarChar)
                                .Parameters.Add("@NewAuthor", VistaDBType.NVarChar)
                            End With
                            cmdMain.Parameters("@OrigAuthor").Value = strOrigAuthor
                            cmdMain.Parameters("@NewAuthor").Value = strNewAuthor
                            cmdMain.ExecuteNonQuery()

                            ' Because the table adapter has not been customized to handle an update (hand-written SQL required),
                            ' we need to run through the curSongs collection and change the value in the collection, because it is not up to date with
                            ' what we've just changed
                            Dim strTemp As String
                            ' The collection is read from index 1 to Count. The replace runs on
                            ' every song it holds, not only on linked ones.
                            For i As Integer = 1 To curSongs.Count
                                strTemp = CType(curSongs(i), Song).Author
                                CType(curSongs(i), Song).Author = Replace(strTemp, strOrigAuthor, strNewAuthor)
                            Next

                            refreshList()

                        End If
                    Catch ex As Exception
                        gMsgResult = ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
                    End Try
                End If
            End Using
            ' When the connection opened, this runs after either branch, even if that branch's
            ' handler has just shown an error.
            mbAdd = False
            popupAuthor.HidePopup()
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Find returns -1 when the ID is no longer listed, for example after a delete, and the current
    ''' position is then left unchanged.
    ''' </summary>
    Private Sub refreshList()
        AllAuthorsTableAdapter.Fill(RptDataSet.allAuthors)
        Dim rowpos As Integer
        rowpos = AllAuthorsBindingSource.Find("AuthorID", thisAuthorID)
        If rowpos >= 0 Then AllAuthorsBindingSource.Position = rowpos
    End Sub
    Private Sub ManageAuthors_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        tslDesc.Text = "Manage Authors/Composers"
        settoolstrip(tsMain)
        settablelayout(TableLayoutPanel1, 1)
        settablelayout(tlpEdit, 1)

        Using vistaConn As New VistaDBConnection(dbConnections.curConString)
            ' Constraints are switched off so the fill is not rejected by the dataset's constraint
            ' checks.
            RptDataSet.EnforceConstraints = False
            AllAuthorsTableAdapter.Connection = vistaConn
            AllAuthorsTableAdapter.Fill(RptDataSet.allAuthors)
            vistaConn.Close()
        End Using
    End Sub

    Private Sub tsbStart_Click(sender As Object, e As EventArgs) Handles tsbStart.Click
        frmHome.Show()
        Me.Close()
    End Sub

    Private Sub tsbManagement_Click(sender As Object, e As EventArgs) Handles tsbManagement.Click
        Management.Show()
        Me.Close()
    End Sub

    Private Sub tsbReturn_Click(sender As Object, e As EventArgs) Handles tsbReturn.Click
        Management.Show()
        Me.Close()
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        mbAdd = True
        tbforename.Text = ""
        tbSurname.Text = ""
        showpopup()
    End Sub
    Private Sub showpopup()
        Dim w As Integer = 0
        Dim h As Integer = 0
        ' Integer division centres the popup on the form. For example, a form 800 wide and a popup
        ' 500 wide give w = 150. An offset stays 0 when the popup is as large as the form in that
        ' dimension.
        If Me.Width > popupAuthor.Width Then w = (Me.Width - popupAuthor.Width) \ 2
        If Me.Height > popupAuthor.Height Then h = (Me.Height - popupAuthor.Height) \ 2

        popupAuthor.ShowPopup(New Point(w, h))
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        popupAuthor.HidePopup()
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        If lbAuthors.SelectedIndex >= 0 Then
            thisAuthorID = CInt(lbAuthors.SelectedValue.ToString)
            ' The names are read by list index, so this relies on the list order matching the row
            ' order in allAuthors.
            tbforename.Text = RptDataSet.allAuthors.Rows(lbAuthors.SelectedIndex).Item("forename").ToString
            tbSurname.Text = RptDataSet.allAuthors.Rows(lbAuthors.SelectedIndex).Item("surname").ToString
            strOrigAuthor = tbforename.Text + " " + tbSurname.Text
            mbAdd = False
            showpopup()
            tbforename.Focus()
        End If
    End Sub

    Private Sub tbforename_GotFocus(sender As Object, e As EventArgs) Handles tbforename.GotFocus
        ' In edit mode the existing forename is selected, so typing replaces it.
        If Not (mbAdd) Then
            With tbforename
                .SelectionStart = 0
                .SelectionLength = .TextLength
            End With
        End If
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Save does nothing unless the popup is open. Only the surname is required; the forename
        ' may be blank.
        If popupAuthor.IsShowing Then
            If Trim(tbSurname.Text) = "" Then
                ShowMessageBox("You must enter the author's last name", "Enter last name", "OK", "")
                tbSurname.Focus()
                Exit Sub
            End If
            SaveChanges()
        End If
    End Sub

    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
        If lbAuthors.SelectedIndex >= 0 Then
            thisAuthorID = CInt(lbAuthors.SelectedValue.ToString)
            ' An author still in use is never deleted, and the list is left unchanged.
            If VistaDBConn.AuthorUsed(thisAuthorID) Then
                ShowMessageBox("Cannot delete - this author is in use!", "Cannot delete", "OK", "")
                Exit Sub
            End If
            Try
                Using vistaConn As New VistaDBConnection(dbConnections.curConString)
                    Dim cmdMain As New VistaDBCommand
                    vistaConn.Open()
                    cmdMain.Connection = vistaConn
                    Try
                        cmdMain.CommandText = "Delete from author where authorID = " & thisAuthorID
                        cmdMain.CommandType = CommandType.Text
                        ' The success message and refresh appear only when exactly one row was
                        ' deleted.
                        If cmdMain.ExecuteNonQuery() = 1 Then
                            ShowMessageBox("Author has been deleted", "Author deleted", "OK", "")
                            refreshList()
                        End If
                    Catch ex As Exception
                        gMsgResult = ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
                    End Try
                End Using
            Catch
            End Try
        End If
    End Sub
End Class
