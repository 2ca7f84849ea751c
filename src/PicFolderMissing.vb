''' <summary>
''' OK and Cancel only close the dialog with that result, while Button1 creates defpicFolder when it
''' does not exist, assigns it to picFolder, calls CurrentUser.setPicFolder, and closes with Cancel
''' rather than OK.
''' </summary>
Public Class PicFolderMissing

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If My.Computer.FileSystem.DirectoryExists(defpicFolder) = False Then
            My.Computer.FileSystem.CreateDirectory(defpicFolder)
        End If
        picFolder = defpicFolder
        CurrentUser.setPicFolder()
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
