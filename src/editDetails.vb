''' <summary>
''' A user control for editing a song's melody contour, tempo, notes and linked audio file. The host
''' creates it, calls LoadSettings to fill the fields from mySong, then checks hasChanges and
''' IsValid. It then calls Save to update an existing row when editing, or setAddParams to fill an
''' insert command, and updateMySong to copy the values into the cached song. Each edit that differs
''' from the saved song sets Tag to "changed", which raises Ontagchanged so the host can react. The
''' chosen audio path is kept apart from the song in pAudioPath until it is saved.
''' </summary>
Public Class editDetails
    Inherits System.Windows.Forms.UserControl
    Implements iSongEditorPanel

    Public Delegate Sub TagChangedEventHandler(sender As Object, e As TagEventArgs)
    ''' <summary>
    ''' Raised from the Tag setter on every assignment, even when the same value is set again, so
    ''' the host gets one event per flagged edit.
    ''' </summary>
    Public Event Ontagchanged As TagChangedEventHandler
    ' We’ll fire this event when the Tag string changes
    Public Overloads Property Tag As Object
        Get
            Return MyBase.Tag
        End Get
        Set(value As Object)
            MyBase.Tag = value
            ' The base Tag is stored before the event fires, so handlers that read Tag see the new
            ' value.
            Dim e As TagEventArgs = New TagEventArgs(value)
            RaiseEvent Ontagchanged(Me, e)
        End Set
    End Property

    Public Sub AddToList() Implements iSongEditorPanel.AddToList

    End Sub

    ''' <summary>
    ''' Song being edited; the change handlers and hasChanges compare the controls against its
    ''' values.
    ''' </summary>
    Private pmySong As Song

    ''' <summary>
    ''' When False, Save does nothing and choosing an audio file skips the overwrite warning.
    ''' </summary>
    Private mbEdit As Boolean
    Private mbSuccess As Boolean = False
    ''' <summary>
    ''' False while LoadSettings fills the fields, so loading the tempo text does not flag a change;
    ''' set True once loading ends.
    ''' </summary>
    Private mbFirst As Boolean
    Dim mbChanged As Boolean = False

    Dim pErrmsg As String = ""
    ''' <summary>
    ''' Set in tbMelody_KeyDown and read in tbMelody_KeyPress, which WinForms raises after KeyDown
    ''' for the same key.
    ''' </summary>
    Dim nonMelody As Boolean = False
    ''' <summary>
    ''' Pending audio path; it differs from mySong.AudioPath until updateMySong or Save stores it.
    ''' </summary>
    Dim pAudioPath As String = ""

    Private frmTempo As MibeVel.Tempo


    Dim strNotes As String = ""
    Private pPL As Boolean = False


    ''' <summary>
    ''' Applies CurrentUser colours to the direct children of TableLayoutPanel1 only. Every child
    ''' gets the fore colour; only buttons, text boxes and the rich text control get the back
    ''' colour.
    ''' </summary>
    Sub New(ByVal thisEdit As Boolean, ByVal thisSong As Song, ByVal bPL As Boolean)

        InitializeComponent()

        mbEdit = thisEdit
        pmySong = thisSong
        pPL = bPL
        lblAudio.BackColor = CurrentUser.controlBackColour
        For Each ctl As Control In TableLayoutPanel1.Controls
            ctl.ForeColor = CurrentUser.controlForeColour
            If TypeOf ctl Is Button Or TypeOf ctl Is TextBox Or TypeOf ctl Is RichTextBoxPrintCtrl Then
                ctl.BackColor = CurrentUser.controlBackColour
            End If
        Next

    End Sub


    Property errormessage As String Implements iSongEditorPanel.errormessage
        Get
            Return pErrmsg
        End Get
        Set(value As String)
            pErrmsg = value
        End Set
    End Property
    Public Function hasChanges() As Boolean Implements iSongEditorPanel.hasChanges
        ' A non-numeric tempo is not counted as a change here. For example, "120" against a saved
        ' Tempo of 100 returns True, but "" skips the tempo test. Any earlier flag in Tag also
        ' counts.
        If pAudioPath <> mySong.AudioPath Then Return True
        If IsNumeric(tbTempo.Text) AndAlso CInt(tbTempo.Text) <> mySong.Tempo Then
            Return True
        End If
        If rtbNotes.Text <> mySong.Notes Then Return True
        If Tag = "changed" Then Return True
        Return False
    End Function

    ''' <summary>
    ''' The melody may be blank or whitespace, or else exactly 7 characters, such as "uududdd". The
    ''' tempo is checked only if the melody passed, so one message shows at a time and focus goes to
    ''' the first failing field.
    ''' </summary>
    Public Function IsValid() As Boolean Implements iSongEditorPanel.IsValid
        Dim bReturn = True
        ' Length is measured on the untrimmed text, so "uud dd " (7 characters with spaces)
        ' passes.
        If Trim(tbMelody.Text) <> "" AndAlso tbMelody.Text.Length <> 7 Then
            ShowMessageBox("Please enter the first seven pitch changes", "No melody", "OK", "")
            bReturn = False
            tbMelody.Focus()
        End If
        If bReturn AndAlso Not IsNumeric(tbTempo.Text) Then
            ShowMessageBox("Invalid Tempo", "Invalid Tempo", "OK", "")
            bReturn = False
            tbTempo.Focus()
        End If

        Return bReturn
    End Function

    Sub LoadSettings() Implements iSongEditorPanel.LoadSettings
        mbFirst = False
        Try
            Dim thissong As Song = mySong
            tbMelody.Text = thissong.Melody
            ' The label shows only the part after the last backslash. For example,
            ' "C:\Music\a.mp3" shows "a.mp3", while lblAPath keeps the full path.
            If InStr(thissong.AudioPath, "\") > 0 Then
                Dim strings As String() = Split(thissong.AudioPath, "\")
                lblAudio.Text = strings(strings.Length - 1)
            Else
                lblAudio.Text = thissong.AudioPath
            End If
            pAudioPath = thissong.AudioPath
            lblAPath.Text = pAudioPath
            ' The clear button is offered only when there is a link to clear.
            If pAudioPath = "" Then
                btnClearlink.Visible = False
            Else
                btnClearlink.Visible = True
            End If

            tbTempo.Text = thissong.Tempo
            rtbNotes.Text = thissong.Notes
            If pPL Then
                If AllSongs.curPLSong.PLNotes <> mySong.Notes Then

                End If

            End If
        Catch ex As Exception
            ' On any failure mbFirst is still set True below, so later tempo edits are tracked.
            ShowMessageBox("Error loading Details settings", LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try

        mbFirst = True
    End Sub

    ''' <summary>
    ''' This constructor skips the theme colouring and leaves pPL False.
    ''' </summary>
    Sub New(ByVal thisEdit As Boolean, ByVal thisSong As Song)

        InitializeComponent()

        mbEdit = thisEdit
        pmySong = thisSong
    End Sub
    Property mySong As Song Implements iSongEditorPanel.mySong
        Get
            Return pmySong
        End Get
        Set(value As Song)
            pmySong = value
        End Set
    End Property

    Public Sub RemoveFromList() Implements iSongEditorPanel.RemoveFromList

    End Sub

    ''' <summary>
    ''' Works only in edit mode and reports through errormessage rather than throwing. A non-numeric
    ''' tempo makes CInt throw, and the exception message is stored, so IsValid should run first.
    ''' </summary>
    Sub Save(cmd As VistaDB.Provider.VistaDBCommand) Implements iSongEditorPanel.Save
        If mbEdit Then
            pErrmsg = ""
            Try

                cmd.CommandType = CommandType.Text
                ' Single quotes are doubled to stay inside the SQL literals. Notes are trimmed and
                ' cut to 500 characters before doubling.
                cmd.CommandText = "Update songs set maintdate = GETDATE(), Tempo = " & CInt(tbTempo.Text) & ", melody = '" & Replace(tbMelody.Text, "'", "''") & "', Notes = '" & Replace(Mid(Trim(rtbNotes.Text), 1, 500), "'", "''") & "', audiopath = '" & Replace(pAudioPath, "'", "''") & "' where songID = " & mySong.SongID

                ' Anything other than exactly one affected row, such as an unknown songID, is
                ' reported as a failure.
                If cmd.ExecuteNonQuery <> 1 Then
                    pErrmsg = "Cannot update song with new details"
                Else
                    pErrmsg = ""
                End If
            Catch ex As Exception
                Me.errormessage = ex.Message
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Called before opening other dialogs so the modeless tempo window does not stay open behind
    ''' them.
    ''' </summary>
    Public Sub HidePopupWindows()
        If frmTempo IsNot Nothing AndAlso frmTempo.Created Then
            frmTempo.Close()
        End If
    End Sub

    Private Sub btnTestTempo_Click(sender As Object, e As EventArgs) Handles btnTestTempo.Click
        ShowTempo()
    End Sub

    ''' <summary>
    ''' Always closes any open tempo window and builds a fresh one from the current tempo and
    ''' CurrentUser.Introsecs. The window is shown modeless with the host form as owner, then focus
    ''' returns to this control.
    ''' </summary>
    Public Sub ShowTempo()
        If frmTempo IsNot Nothing AndAlso frmTempo.Created Then
            frmTempo.Close()
        End If

        ' A non-numeric tempo only moves focus back to the box; no message is shown.
        If Not IsNumeric(tbTempo.Text) Then
            tbTempo.Focus()
            Exit Sub
        End If


        frmTempo = New Tempo(CInt(tbTempo.Text), CurrentUser.Introsecs)
        With frmTempo
            If Not .Created Then
                .Owner = Me.FindForm
                .lblTempo.Text = tbTempo.Text
                .StartPosition = FormStartPosition.CenterScreen
                .Show()

                Me.Focus()
            Else
                If .Visible Then
                    frmTempo.Close()
                Else
                    .Show()
                    Me.Focus()
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Opens SetTempo modally and, on OK, copies gdefTempo into the tempo box, which triggers
    ''' tbTempo_TextChanged.
    ''' </summary>
    Private Sub pbRecord_Click(sender As Object, e As EventArgs)
        HidePopupWindows()

        Using setTemp As New SetTempo
            setTemp.ShowDialog()
            If setTemp.DialogResult = DialogResult.OK Then
                tbTempo.Text = gdefTempo
            End If
        End Using
    End Sub

    Private Sub tbTempo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbTempo.KeyPress
        ' Only digits and backspace get through. For example, "." and "-" are swallowed, so typed
        ' tempos stay whole numbers.
        If Not IsNumeric(e.KeyChar) And Not e.KeyChar = ControlChars.Back Then e.Handled = True
    End Sub

    Private Sub tbTempo_TextChanged(sender As Object, e As EventArgs) Handles tbTempo.TextChanged
        ' Ignored during LoadSettings; after that, any edit flags a change, even typing back the
        ' saved value.
        If mbFirst Then
            mbChanged = True
            Tag = "changed"
        End If
    End Sub

    Private Sub btnAddAudio_Click(sender As Object, e As EventArgs) Handles btnAddAudio.Click
        ' In edit mode, replacing an existing saved link needs confirmation; anything but OK from
        ' the message box aborts before the file dialog opens.
        If mbEdit And mySong.AudioPath <> "" Then
            If ShowMessageBox("Warning - this song currently uses " & mySong.AudioPath & "; are you sure you want to change this?" & vbNewLine & LanguageStrings.getLangMessage("Do you want to continue?"), "Confirm change", "Yes", "No") <> DialogResult.OK Then
                Exit Sub
            End If
        End If

        Dim filename As String
        HidePopupWindows()
        Dim OpenFileDialog1 As New OpenFileDialog With {
            .Filter = "Windows Media Player(*.mp3;*.wav;*.mid;*.midi;*.wma;*.wmv;*.avi)|*.mp3;*.wav;*.mid;*.midi;*.wma;*.wmv;*.avi|Other(*.mp4;*m4a;)|*.mp4;*m4a",
            .FilterIndex = 1,
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyMusic),
            .RestoreDirectory = True
        }
        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' Index 2 is the "Other" group (mp4/m4a), which needs an extra confirmation; Cancel
            ' leaves the current path unchanged.
            If OpenFileDialog1.FilterIndex = 2 Then
                If ShowMessageBox("You have selected a file format which is not normally compatible with Windows Media Player." & vbNewLine &
                                  "Please make sure this file will play in Windows Media Player before attaching to a song in VeldaRa" & vbNewLine &
                                  "Press OK if you have already installed a codec to allow this to play in WMP", "Confirm file selection", "OK", "Cancel") = DialogResult.Cancel Then
                    Exit Sub
                End If
            End If
            Dim strings As String() = Split(OpenFileDialog1.FileName, "\")
            filename = strings(strings.Length - 1)
            Try

                pAudioPath = OpenFileDialog1.FileName
                btnPlay.Visible = True
                btnClearlink.Visible = True
            Catch ex As Exception


            End Try

            lblAPath.Text = pAudioPath
            lblAudio.Text = filename
        End If
        OpenFileDialog1 = Nothing

        ' Runs even when the dialog was cancelled; then pAudioPath is unchanged and nothing is
        ' flagged unless an earlier edit differed.
        If pAudioPath <> mySong.AudioPath Then
            mbChanged = True
            Tag = "changed"
        End If
    End Sub


    Private Sub btnPlay_Click(sender As Object, e As EventArgs) Handles btnPlay.Click
        ' Plays the pending path, not the saved one, by wrapping it in a temporary Song for
        ' MediaDialog.
        If pAudioPath = "" Then Exit Sub
        Try
            If My.Computer.FileSystem.FileExists(pAudioPath) Then
                Dim MediaDialog As New MediaDialog(New Song With {.AudioPath = pAudioPath})
                MediaDialog.ShowDialog()
            Else
                ShowMessageBox(LanguageStrings.getLangMessage("VeldaRa cannot find the file ") & pAudioPath & vbNewLine & LanguageStrings.getLangMessage("The file may have been moved or deleted"), LanguageStrings.getLangMessage("File not found"), "OK", "")
            End If
        Catch ex As Exception
            ' Any exception while opening the player is reported as a missing Windows Media
            ' Player.
            ShowMessageBox("Please make sure Windows Media Player is installed on your computer!", "Windows media Player required", "OK", "")
        End Try
    End Sub

    Private Sub btnClearlink_Click(sender As Object, e As EventArgs) Handles btnClearlink.Click
        pAudioPath = ""
        lblAudio.Text = ""
        btnPlay.Visible = False
        lblAPath.Text = ""
        btnClearlink.Visible = False
        ' lblAudio.Text is now empty, so this flags a change whenever the saved song had a path.
        If lblAudio.Text <> mySong.AudioPath Then
            mbChanged = True
            Tag = "changed"
        End If
    End Sub

    ''' <summary>
    ''' Only D, U, S, Delete, Backspace, Tab and Enter are allowed; Space and every other key set
    ''' nonMelody. KeyCode ignores case, so "U" and "u" both pass. Keys that raise no KeyPress, such
    ''' as the arrows, are not blocked by this.
    ''' </summary>
    Private Sub tbMelody_KeyDown(sender As Object, e As KeyEventArgs) Handles tbMelody.KeyDown
        nonMelody = False
        Select Case e.KeyCode

            Case Keys.Space
                nonMelody = True
            Case Keys.Delete, Keys.D, Keys.U, Keys.S
            Case Keys.Back, Keys.Tab
            Case Keys.Enter
            Case Else
                nonMelody = True
        End Select
    End Sub

    Private Sub tbMelody_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbMelody.KeyPress
        If nonMelody Then
            e.Handled = True
        End If
    End Sub

    Private Sub tbMelody_TextChanged(sender As Object, e As EventArgs) Handles tbMelody.TextChanged
        ' Compared with the saved melody, but a match does not clear an earlier "changed" flag.
        If Not tbMelody.Text = mySong.Melody Then
            mbChanged = True
            Tag = "changed"
        End If
    End Sub

    Private Sub rtbNotes_TextChanged(sender As Object, e As EventArgs) Handles rtbNotes.TextChanged
        If rtbNotes.Text <> mySong.Notes Then
            mbChanged = True
            Tag = "changed"
        End If
    End Sub

    Public Sub changeIndex() Implements iSongEditorPanel.changeIndex

    End Sub

    Public Sub updateMySong() Implements iSongEditorPanel.updateMySong
        ' Writes into the cached entry in curSongs keyed by the SongID string, not into pmySong
        ' itself; the tempo text is converted on assignment.
        Dim ASong As Song = curSongs(mySong.SongID.ToString)
        ASong.Tempo = tbTempo.Text
        ASong.Melody = tbMelody.Text
        ASong.Notes = rtbNotes.Text
        ASong.AudioPath = pAudioPath
    End Sub

    ''' <summary>
    ''' The command must already define these named parameters. Measure is always 4. Unlike Save,
    ''' notes are sent untrimmed and not cut to 500 characters.
    ''' </summary>
    Public Sub setAddParams(cmd As VistaDB.Provider.VistaDBCommand) Implements iSongEditorPanel.setAddParams
        With (cmd)
            .Parameters("@Tempo").Value = CInt(tbTempo.Text)
            .Parameters("@Measure").Value = 4
            .Parameters("@Melody").Value = tbMelody.Text
            .Parameters("@Notes").Value = rtbNotes.Text.ToString
            .Parameters("@AudioPath").Value = pAudioPath
        End With
    End Sub

    Private Sub btnMelodyHelp_Click(sender As Object, e As EventArgs) Handles btnMelodyHelp.Click
        Dim thistext As String = "This is used to search for a song. " & vbNewLine &
                                 "u = Up" & vbNewLine &
                                 "d = Down" & vbNewLine &
                                "s = Same" & vbNewLine &
                                "If you can hum the tune you can find the song! All you need to know is whether the pitch of each note is higher, lower or the same as the previous note." & vbNewLine &
                                "For example, in ‘Amazing Grace’, the second note goes up, so type ‘u’. The third note also goes up, so type another ‘u’. The fourth note goes down, so type ‘d’, and so on until you have ‘uududdd‘." & vbNewLine &
                                "Enter the first seven pitch changes. Leave blank if not required or unknown."

        ' The help dialog is sized to 80% of this control's height and width.
        Dim newHelp As New QuickHelp(thistext, "", "", "", False) With {
            .Height = CInt(Me.Height * 0.8),
            .Width = CInt(Me.Width * 0.8)
        }
        newHelp.ShowDialog()
    End Sub

End Class
