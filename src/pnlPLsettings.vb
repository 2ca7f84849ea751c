''' <summary>
''' Preference panel that mirrors CurrentUser.AutoPL in a checkbox. LoadSettings copies the stored
''' value into the checkbox. Every change of the checkbox calls Save at once, so hasChanges always
''' reports nothing pending.
''' </summary>
Public Class pnlPLsettings
    Implements iUserControlPrefPanel

    Public Function hasChanges() As Boolean Implements iUserControlPrefPanel.hasChanges
        Return False
    End Function

    Public Function IsValid() As Boolean Implements iUserControlPrefPanel.IsValid
        Return True
    End Function


    Public Sub LoadSettings() Implements iUserControlPrefPanel.LoadSettings
        chkPLDisplay.Checked = CurrentUser.AutoPL
    End Sub

    Public Sub Save() Implements iUserControlPrefPanel.Save
        ' When LoadSettings sets the checkbox, CheckedChanged also runs Save. The value then
        ' matches, so nothing is written.
        If CurrentUser.AutoPL <> chkPLDisplay.Checked Then
            CurrentUser.AutoPL = chkPLDisplay.Checked
            CurrentUser.saveAutoPL()
        End If
    End Sub

    Private Sub chkPLDisplay_CheckedChanged(sender As Object, e As EventArgs) Handles chkPLDisplay.CheckedChanged
        Save()
    End Sub
End Class
