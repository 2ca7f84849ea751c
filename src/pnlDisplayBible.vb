''' <summary>
''' Preference panel for whether the Bible is used and for the CCLI number and licence country, all
''' held on CurrentUser. LoadSettings copies CurrentUser into the controls. The two image buttons
''' act as a radio pair and persist UseBible as soon as one is clicked. Edits to the CCLI text box
''' or the area combo call Save, which writes the number and the country code. A load flag stops the
''' combo's own change event from saving during LoadSettings.
''' </summary>
Public Class pnlDisplayBible
    Implements iUserControlPrefPanel
    ''' <summary>
    ''' 1 means Bible on and 0 means off; setoption reads it to pick which button shows the checked
    ''' image.
    ''' </summary>
    Private intOption As Integer
    ''' <summary>
    ''' True only while LoadSettings sets the combo index, so cbArea_SelectedIndexChanged skips Save
    ''' for that programmatic change.
    ''' </summary>
    Private mbthisfirst As Boolean = False
    Public Function hasChanges() As Boolean Implements iUserControlPrefPanel.hasChanges
        Return False
    End Function

    Public Function IsValid() As Boolean Implements iUserControlPrefPanel.IsValid
        Return True
    End Function

    Public Sub LoadSettings() Implements iUserControlPrefPanel.LoadSettings
        If CurrentUser.UseBible Then
            intOption = 1
        Else
            intOption = 0
        End If
        setoption()
        settablelayout(TableLayoutPanel1, 1)
        Me.tbCCLI.Text = CurrentUser.CCLINo
        mbthisfirst = True
        ' Unknown codes fall to index 0, so a stored "NZ" shows as UK and is saved as "UK" on the
        ' next Save.
        Select Case CurrentUser.CCLIcountry
            Case "UK" : Me.cbArea.SelectedIndex = 0
            Case "US" : Me.cbArea.SelectedIndex = 1
            Case "ZA" : Me.cbArea.SelectedIndex = 2
            Case "AU" : Me.cbArea.SelectedIndex = 3
            Case Else : Me.cbArea.SelectedIndex = 0
        End Select
        mbthisfirst = False
    End Sub

    Public Sub Save() Implements iUserControlPrefPanel.Save
        With CurrentUser
            .CCLINo = tbCCLI.Text
            .saveCCLI()
            ' Uses the same index order as LoadSettings; any other index, including -1 for no
            ' selection, saves "UK".
            Select Case Me.cbArea.SelectedIndex
                Case 1 : .CCLIcountry = "US"
                Case 2 : .CCLIcountry = "ZA"
                Case 3 : .CCLIcountry = "AU"
                Case Else
                    .CCLIcountry = "UK"
            End Select
            .saveCCLIcountry()
        End With
    End Sub

    Private Sub setoption()
        If intOption = 0 Then
            btnNoBible.Image = My.Resources.rbchecked
            btnBible.Image = My.Resources.rbunchecked
        Else
            btnNoBible.Image = My.Resources.rbunchecked
            btnBible.Image = My.Resources.rbchecked
        End If
    End Sub

    Private Sub btnBible_Click(sender As Object, e As System.EventArgs) Handles btnBible.Click
        intOption = 1
        setoption()
        CurrentUser.UseBible = True
        CurrentUser.saveUseBible()
    End Sub

    Private Sub btnNoBible_Click(sender As Object, e As System.EventArgs) Handles btnNoBible.Click
        intOption = 0
        setoption()
        CurrentUser.UseBible = False
        CurrentUser.saveUseBible()
    End Sub

    Private Sub btnCCLI_Click(sender As Object, e As System.EventArgs)
        PMSoftwareLink("http://www.ccli.com")
    End Sub

    Private Sub tbCCLI_TextChanged(sender As System.Object, e As System.EventArgs) Handles tbCCLI.TextChanged
        ' Saves only numeric text that differs from the stored number, so the value set by
        ' LoadSettings (equal to CCLINo) and partial non-numeric input are not written.
        If IsNumeric(tbCCLI.Text) AndAlso tbCCLI.Text <> CurrentUser.CCLINo Then Save()
    End Sub

    Private Sub cbArea_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbArea.SelectedIndexChanged
        If mbthisfirst = False Then Save()
    End Sub

End Class
