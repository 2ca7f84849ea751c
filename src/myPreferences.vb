''' <summary>
''' Shows one settings panel at a time in the right pane of a split container, chosen by the node
''' picked in a tree. On load, each panel reads its stored settings and is hidden. Selecting the
''' second tree node then makes the AfterSelect handler dock that node's panel. Each later selection
''' removes the docked panel, tracked in mActivePanel, before adding the new one. Toolbar buttons
''' open the home or management form, record which one in m_Caller, and close this window; closing
''' also hides the tempo panel's popups.
''' </summary>
Public Class myPreferences
    Dim EditDisplaySettings As New pnlDisplaySettings
    Dim EditColourSettings As New pnlColorSettings
    Dim EditTempo As New pnlTempo
    Dim EditPageTurning As New pnlPageTurning
    Dim EditPLsettings As New pnlPLsettings
    Dim EditBibleSettings As New pnlDisplayBible
    Dim EditAnnotColours As New pnlAnnotations
    Dim EditProgramColours As New pnlProgCols
    ''' <summary>
    ''' Set once the tempo panel has been selected and never cleared, so from then on every
    ''' selection change hides its popup windows before switching panels.
    ''' </summary>
    Dim mbTempoShown As Boolean = False

    ''' <summary>
    ''' The panel currently docked in Panel2, or Nothing before the first selection; it is removed
    ''' before another is added, so only one panel fills the pane.
    ''' </summary>
    Private mActivePanel As UserControl
    Dim statusChanged As Boolean = False

    ''' <summary>
    ''' 0 when leaving toward the home form, 1 toward management; load resets it to 0.
    ''' </summary>
    Public m_Caller As Integer = 0

    Private Sub tvPref_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvPref.AfterSelect
        Dim selectedTab As UserControl = Nothing
        If mbTempoShown Then
            EditTempo.HidePopupWindows()
        End If
        Select Case e.Node.Name
            Case "NodeDisplay"
                selectedTab = EditDisplaySettings
                Me.tslDesc.Text = "Settings: Display"
            Case "NodeColours"
                selectedTab = EditColourSettings
                Me.tslDesc.Text = "Settings: Chord sheets"
                ' The colour and annotation panels reload on each selection, not only at form
                ' load.
                Me.EditColourSettings.setInitColours()
            Case "NodeProgcol"
                selectedTab = EditProgramColours
                Me.tslDesc.Text = "Settings: Colours"
            Case "NodeAnnots"
                selectedTab = EditAnnotColours
                Me.tslDesc.Text = "Settings: Annotations"
                EditAnnotColours.LoadSettings()
            Case "NodeTempo"
                selectedTab = EditTempo

                mbTempoShown = True
                Me.tslDesc.Text = "Settings: Tempo"
            Case "NodePaging"
                selectedTab = EditPageTurning
                Me.tslDesc.Text = "Settings: Page turning"
            Case "NodePL"
                selectedTab = EditPLsettings
                Me.tslDesc.Text = "Settings: Playlist"
            Case "NodeBible"
                selectedTab = EditBibleSettings
                Me.tslDesc.Text = "Settings: Worship music"
        End Select

        ' A node name not matched above leaves selectedTab as Nothing, so the current panel stays
        ' shown.
        If selectedTab IsNot Nothing Then
            If mActivePanel IsNot Nothing Then
                mActivePanel.Hide()
                Me.SplitContainer1.Panel2.Controls.Remove(mActivePanel)
            End If

            selectedTab.Show()
            selectedTab.Dock = DockStyle.Fill
            Me.SplitContainer1.Panel2.Controls.Add(selectedTab)
            mActivePanel = selectedTab
        End If

    End Sub

    Private Sub myPreferences_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AFmodule.settoolstrip(Me.tsMain)

        EditDisplaySettings.LoadSettings()
        EditProgramColours.LoadSettings()
        EditColourSettings.LoadSettings()
        EditTempo.LoadSettings()
        EditPageTurning.LoadSettings()
        EditPLsettings.LoadSettings()
        EditBibleSettings.LoadSettings()
        EditAnnotColours.LoadSettings()

        EditDisplaySettings.Visible = False
        EditColourSettings.Visible = False
        EditProgramColours.Visible = False
        EditTempo.Visible = False
        EditPageTurning.Visible = False
        EditPLsettings.Visible = False
        EditBibleSettings.Visible = False
        EditAnnotColours.Visible = False

        ' Setting SelectedNode raises AfterSelect, which docks the matching panel; Item(1) is the
        ' second root node, whatever its name.
        Me.tvPref.SelectedNode = Me.tvPref.Nodes.Item(1)
        m_Caller = 0

    End Sub

    Private Sub tsbStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbStart.Click
        m_Caller = 0
        frmHome.Show()
        Me.Close()
    End Sub

    Private Sub tsbManagement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbManagement.Click
        m_Caller = 1
        Management.Show()
        Management.BringToFront()
        Me.Close()
    End Sub

    Private Sub tsbReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbReturn.Click
        ' Return goes back to the form named by AFmodule.g_caller: 0 means home, and any other
        ' value means management.
        If AFmodule.g_caller = 0 Then
            m_Caller = 0
            frmHome.Show()
        Else
            m_Caller = 1
            Management.Show()
            Management.BringToFront()
        End If
        Me.Close()
    End Sub

    Private Sub myPreferences_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Mono leaves an owned window open when its owner closes: the tempo test goes with this screen.
        EditTempo.HidePopupWindows()
    End Sub
End Class
