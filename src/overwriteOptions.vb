''' <summary>
''' Passes a choice of 0, 1 or 2 from Button1 to Button3 back to the form that opened this dialog,
''' then closes. applyChanges picks the owner by its Name, sets that form's intOptions and calls its
''' changeoptions. btnExit closes without telling the owner.
''' </summary>
Public Class overwriteOptions
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        applyChanges(0)
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        applyChanges(1)
    End Sub
    Private Sub applyChanges(ByVal inti As Integer)
        ' Owner must be set before the dialog is shown. An owner with any other name matches no
        ' case, so the dialog closes without passing the value on.
        Select Case True
            Case Me.Owner.Name = "ImportPMzip"
                Dim localForm As ImportPMzip = Me.Owner
                localForm.intOptions = inti
                localForm.changeoptions()
            Case Me.Owner.Name = "PMBoxIntegrationAF"
                Dim localForm As PMBoxIntegrationAF = Me.Owner
                localForm.intOptions = inti
                localForm.changeoptions()

        End Select
        Me.Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        applyChanges(2)
    End Sub

    Private Sub overwriteOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        settablelayout(TableLayoutPanel1, 1)

    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
End Class
