' Lets the user choose a song book as the current library, or create new ones. On load, song book
' rows are filled from the VistaDB database into the dataset behind the list. OK and double-click
' both go through selectLibrary, which sets curLibrary, closes the dialog with OK, and warns
' instead when nothing is selected. The New button asks for names until one is stored or the
' prompt comes back empty.
Imports VistaDB.Provider
Public Class NewLibrary
    Public mbChangeSel As Boolean = False
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        selectLibrary()
    End Sub

    Private Sub selectLibrary()
        If lbLibraries.SelectedIndex >= 0 Then
            curLibrary = New Library
            curLibrary.BookName = lbLibraries.Text
            curLibrary.librarySongNo = ""
            ' With an empty song number LibName equals BookName: "Hymns" stays "Hymns", while
            ' number "12" would give "Hymns (No. 12)".
            With curLibrary
                If .librarySongNo <> "" Then
                    .LibName = .BookName + " (No. " + .librarySongNo + ")"
                Else
                    .LibName = .BookName
                End If
            End With

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            AFmodule.ShowMessageBox("No library selected!", "No library selected", "OK", "")
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub NewLibrary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Using con As New VistaDBConnection(dbConnections.curConString)
            Me.VeldaRaDataSet.EnforceConstraints = False
            SongBookTableAdapter.Connection = con
            Me.SongBookTableAdapter.FillBy(Me.VeldaRaDataSet.SongBook)
            con.Close()
        End Using
        settablelayout(TableLayoutPanel1, 1)
    End Sub

    Private Sub lbLibraries_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbLibraries.DoubleClick
        selectLibrary()
    End Sub

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Dim libraryName As String = "New library"

        Try
            ' Leaving the prompt empty ends the loop, and so does a stored name, which resets
            ' libraryName to "". A rejected name asks again.
            While libraryName <> ""

                libraryName = MyInputBox("Create Library", "Create Library", "", True)

                If libraryName <> "" Then

                    Dim existsMessage As String = ""
                    Dim libCname = libraryName.ToLower
                    ' The name is lowercased first, so reserved names in any letter case are
                    ' refused.
                    If libCname = "all songs" OrElse libCname = "tous les chants" OrElse libCname = "alle songs" Then
                        AFmodule.ShowMessageBox(getLangLibMsg("You cannot name a Library 'All Songs'"), getLangLibMsg("Invalid name"), "OK", "")
                    Else
                        ' LibraryExists gives back a message. An empty one means the name is free.
                        existsMessage = CStr(LibraryExists(libraryName))
                        If existsMessage = "" Then   ' is available
                            ' Only the first 100 characters are kept.
                            libraryName = Mid(libraryName, 1, 100)

                            SongBookTableAdapter.Insert(0, "", libraryName)
                            ' The table is refilled so the new row is in the binding source and
                            ' Find can locate it. If it returns -1, the position stays where it
                            ' was.
                            SongBookTableAdapter.FillBy(VeldaRaDataSet.SongBook)

                            Dim newrowposition As Integer
                            newrowposition = SongBookBindingSource.Find("BookName", libraryName)
                            If newrowposition >= 0 Then
                                SongBookBindingSource.Position = newrowposition
                            End If

                            colLibraries.Add(libraryName, libraryName)
                            libraryName = ""

                        Else
                            AFmodule.ShowMessageBox(existsMessage, "Cannot add", "OK", "")
                        End If
                    End If

                End If
            End While
        Catch ex As Exception
            ' Any exception ends the prompt loop, and its message is shown.
            gMsgResult = AFmodule.ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
        End Try

    End Sub

End Class
