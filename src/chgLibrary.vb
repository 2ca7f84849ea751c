''' <summary>
''' A dialog that lists the libraries and lets the user pick one, either with OK or by
''' double-clicking. Both paths run the same selection routine. On load, the list gets an "All
''' Songs" entry at index 0, then each colLibraries entry in order, so a list index equals the
''' collection's 1-based index. Choosing the library that is already current closes the dialog with
''' Cancel. Choosing another one replaces the shared curLibrary and closes with OK.
''' </summary>
Public Class chgLibrary
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        selectLibrary()
    End Sub

    Private Sub selectLibrary()
        If lbLibs.SelectedIndex >= 0 Then
            Dim selIDX As Integer = lbLibs.SelectedIndex
            Dim selLIB As String = ""
            If selIDX = 0 Then
                selLIB = LanguageStrings.getLangString("All Songs")
            Else
                ' For example, list index 2 reads colLibraries.Item(2), because index 0 is taken
                ' by All Songs.
                selLIB = colLibraries.Item(selIDX).ToString
            End If

            ' check selected library is not current library
            If CurrentUser.currentLibrary = selLIB Then
                DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
            Else
                ' set current library.
                curLibrary = New Library
                curLibrary.BookName = selLIB
                curLibrary.librarySongNo = ""
                With curLibrary
                    ' librarySongNo was just set to empty, so the Else branch runs and LibName
                    ' equals BookName.
                    If .librarySongNo <> "" Then
                        .LibName = .BookName & " (No. " & .librarySongNo & ")"
                    Else
                        .LibName = .BookName
                    End If
                End With

                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Else
            ' The dialog stays open so the user can still pick a library.
            ShowMessageBox("No library selected!", "No library selected", "OK", "")
        End If
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub chgLibrary_Load(sender As Object, e As EventArgs) Handles Me.Load
        settablelayout(Me.TableLayoutPanel1, 1)
        lbLibs.Items.Clear()
        lbLibs.Items.Add(LanguageStrings.getLangString("All Songs"))
        If colLibraries.Count > 0 Then
            For Idx As Integer = 1 To colLibraries.Count
                lbLibs.Items.Add(colLibraries.Item(Idx).ToString)
            Next
        End If
    End Sub

    Private Sub lbLibs_DoubleClick(sender As Object, e As EventArgs) Handles lbLibs.DoubleClick
        selectLibrary()
    End Sub
End Class
