''' <summary>
''' Tempo preference panel: LoadSettings copies the user's intro seconds, tick-or-LED choice and
''' auto-tempo flag into the text box and the paired image buttons. Each toggle button updates one
''' CurrentUser flag, persists it through its own save call, then runs Save, which stores the intro
''' seconds and resets the default tempo to 120. The test button saves first, then opens a topmost
''' Tempo window at 120 using the entered seconds, kept in frmTempo so HidePopupWindows or the next
''' test can close it.
''' </summary>
Public Class pnlTempo
    Implements iUserControlPrefPanel
    ''' <summary>
    ''' The last test window opened; it is closed before a new one is created.
    ''' </summary>
    Private frmTempo As Tempo
    Private mbfirst As Boolean
    Public Function hasChanges() As Boolean Implements iUserControlPrefPanel.hasChanges
        Return False
    End Function

    ''' <summary>
    ''' Non-numeric text is replaced by "10" instead of being rejected, so this returns True in both
    ''' branches.
    ''' </summary>
    Public Function IsValid() As Boolean Implements iUserControlPrefPanel.IsValid
        If IsNumeric(tbsecs.Text) Then
            Return True
        End If
        tbsecs.Text = "10"
        Return True
    End Function

    Public Sub LoadSettings() Implements iUserControlPrefPanel.LoadSettings
        mbfirst = True
        tbsecs.Text = CurrentUser.Introsecs
        If CurrentUser.TempoTick Then
            changerbs(btnClick, btnLED)
        Else
            changerbs(btnLED, btnClick)
        End If
        If CurrentUser.AutoTempo Then
            changerbs(btnAutoOn, btnAutoOff)
        Else
            changerbs(btnAutoOff, btnAutoOn)
        End If
        settablelayout(TableLayoutPanel1, 1.0)
    End Sub

    ''' <summary>
    ''' Non-numeric text falls back to "10" before gIntroSecs takes the text's value, so "abc"
    ''' stores 10.
    ''' </summary>
    Public Sub Save() Implements iUserControlPrefPanel.Save
        If Not IsNumeric(tbsecs.Text) Then tbsecs.Text = "10"
        gIntroSecs = tbsecs.Text
        With CurrentUser
            .DefaultTempo = 120
            .Introsecs = gIntroSecs
            .setTempoSettings()
        End With
    End Sub

    Private Sub btnTest_Click(sender As Object, e As EventArgs) Handles btnTest.Click
        Dim iTempo As Integer

        iTempo = 120
        If Not frmTempo Is Nothing Then
            If frmTempo.Created Then frmTempo.Close()
        End If

        If Not IsNumeric(tbsecs.Text) Then tbsecs.Text = "10"
        Save()
        frmTempo = New Tempo(iTempo, tbsecs.Text)
        With frmTempo
            If Not .Created Then
                ' Owning it by the panel's form ties the window to that form, and Me.Focus returns
                ' input to the panel.
                .Owner = Me.FindForm
                .lblTempo.Text = iTempo.ToString
                .Text = "Tempo"
                .StartPosition = FormStartPosition.CenterScreen
                .TopMost = True
                .Show()
                Me.Focus()
            Else
                If .Visible Then
                    .Close()
                Else
                    .Show()
                    Me.Focus()
                End If
            End If
        End With
    End Sub
    Public Sub HidePopupWindows()
        If Not frmTempo Is Nothing Then
            If frmTempo.Created Then frmTempo.Close()
        End If
    End Sub
    ''' <summary>
    ''' Shows btn1 as selected and btn2 as unselected, so each pair acts like one radio choice.
    ''' </summary>
    Public Sub changerbs(btn1 As Button, btn2 As Button)
        btn1.Image = My.Resources.rbchecked
        btn2.Image = My.Resources.rbunchecked
    End Sub
    Private Sub btnAutoOff_Click(sender As Object, e As EventArgs) Handles btnAutoOff.Click
        changerbs(btnAutoOff, btnAutoOn)
        CurrentUser.AutoTempo = False
        CurrentUser.saveAutoTempo()
        Save()
    End Sub

    Private Sub btnAutoOn_Click(sender As Object, e As EventArgs) Handles btnAutoOn.Click
        changerbs(btnAutoOn, btnAutoOff)
        CurrentUser.AutoTempo = True
        CurrentUser.saveAutoTempo()
        Save()
    End Sub

    Private Sub btnClick_Click(sender As Object, e As EventArgs) Handles btnClick.Click
        CurrentUser.TempoTick = True
        changerbs(btnClick, btnLED)
        CurrentUser.saveTempoTick()
        Save()
    End Sub

    Private Sub btnLED_Click(sender As Object, e As EventArgs) Handles btnLED.Click
        CurrentUser.TempoTick = False
        changerbs(btnLED, btnClick)
        CurrentUser.saveTempoTick()
        Save()
    End Sub

    ''' <summary>
    ''' Skipping Save after Delete, Backspace or a blank box stops it resetting the text to "10"
    ''' while the user is clearing it to type a new value.
    ''' </summary>
    Private Sub tbsecs_KeyUp(sender As Object, e As KeyEventArgs) Handles tbsecs.KeyUp
        If e.KeyCode = Windows.Forms.Keys.Delete Or e.KeyCode = Windows.Forms.Keys.Back Or Trim(tbsecs.Text) = "" Then
            e.Handled = True
            Exit Sub
        End If
        Save()
    End Sub
End Class
