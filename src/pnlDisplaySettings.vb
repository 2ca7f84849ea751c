''' <summary>
''' Preference panel choosing between music and chord display, backed by CurrentUser.DisplayMode.
''' LoadSettings shows mode 0 as chords and any other value as music. Each button click changes the
''' mode and its images, then calls Save. Save persists the default display and always forces viewer
''' fit on.
''' </summary>
Public Class pnlDisplaySettings
    Implements iUserControlPrefPanel
    Public Function hasChanges() As Boolean Implements iUserControlPrefPanel.hasChanges
        Return False
    End Function

    Public Function IsValid() As Boolean Implements iUserControlPrefPanel.IsValid
        Return True
    End Function

    Public Sub LoadSettings() Implements iUserControlPrefPanel.LoadSettings
        If AFmodule.CurrentUser.DisplayMode = 0 Then
            changerbs(False)
        Else
            changerbs(True)
        End If
        settablelayout(TableLayoutPanel1, 2)
    End Sub

    Private Sub changerbs(bValMusic As Boolean)
        If bValMusic Then
            btnMusic.Image = My.Resources.rbchecked
            btnChords.Image = My.Resources.rbunchecked
        Else
            btnMusic.Image = My.Resources.rbunchecked
            btnChords.Image = My.Resources.rbchecked
        End If
    End Sub

    ''' <summary>
    ''' Reads no controls; it writes the DisplayMode the click handlers already set on CurrentUser.
    ''' </summary>
    Public Sub Save() Implements iUserControlPrefPanel.Save
        With AFmodule.CurrentUser
            .ViewerFit = True
            .saveFitViewer()
            'in fact the viewer fit option is now set to always fit
            '  so the user does not control this via preferences
            .saveDefaultDisplay()
        End With
    End Sub

    Private Sub btnMusic_Click(sender As System.Object, e As System.EventArgs) Handles btnMusic.Click
        ' Returns early when music is already selected, so nothing is saved again; btnChords_Click
        ' does the same for mode 0.
        If AFmodule.CurrentUser.DisplayMode = 1 Then Exit Sub
        AFmodule.CurrentUser.DisplayMode = 1
        changerbs(True)
        Me.Save()
    End Sub

    Private Sub btnChords_Click(sender As System.Object, e As System.EventArgs) Handles btnChords.Click
        If AFmodule.CurrentUser.DisplayMode = 0 Then Exit Sub
        AFmodule.CurrentUser.DisplayMode = 0
        changerbs(False)
        Me.Save()
    End Sub

End Class
