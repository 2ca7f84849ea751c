Imports System.Windows.Forms
Imports MibeVel
Imports Xunit

''' <summary>
''' Every screen of the program opens: each form and user control of the program shown, then closed.
''' </summary>
Public Class ScreensTests
    ' Dialogs a screen rightly shows as it opens: the icon picker asks for a picture at once, the
    ' box window for the log-in, the PDF import gives its tip, the song list says so when the
    ' library has no songs; in the editor a new song's music section asks where the music comes
    ' from, and closing asks whether to save.
    Private Shared ReadOnly expectedDialogs As String() = {"AddLinkIcon -> DialogForm", "PMBoxIntegrationAF -> LoginForm1", "ImportChordsPDF2 -> ChordPDFtip", "AllSongs -> frmMessageBox No songs", "SongEditor -> frmMessageBox No songs", "SongEditor -> SelectMusicInput", "SongEditor -> frmMessageBox VeldaRa - Add/Edit song"}
    ' The song editor's section panels, made by the editor as each section opens.
    Private Shared ReadOnly editorPanels As String() = {"pnlChords", "pnlMusic", "pnlLyrics", "pnlTitles", "pnlAuthors", "pnlTopics", "pnlLibraries", "pnlDetails", "pnlBible", "pnlLinks"}
    ' Words that only hold a control's place, where a user needs the text the control calls for.
    Private Shared ReadOnly placeholders As String() = {"Header", "Help", "Cancel reg", "Password hint"}
    Private Shared current As String
    Private Shared failures As List(Of String)

    <Fact>
    Public Sub EveryFormAndUserControlOpens()
        Started()
        failures = New List(Of String)
        Dim screens = GetType(frmHome).Assembly.GetTypes().Where(Function(t) Not t.IsAbstract AndAlso (GetType(Form).IsAssignableFrom(t) OrElse GetType(UserControl).IsAssignableFrom(t))).OrderBy(Function(t) t.Name).ToList()
        Dim watcher As Timer = Nothing
        OnUI(Sub() watcher = AnswerDialogs())
        Dim panelTypes As New List(Of Type)
        For Each t In screens
            current = t.Name
            Try
                If t Is GetType(frmHome) Then
                    ' Shown by Started(), as the program's start form.
                    OnUI(Sub() Assert.True(MibeVel.My.MyProject.Forms.frmHome.Visible))
                ElseIf t Is GetType(SongEditor) Then
                    OnUI(Sub() panelTypes = OpenSongEditorSections())
                ElseIf GetType(iSongEditorPanel).IsAssignableFrom(t) Then
                    Continue For
                Else
                    OnUI(Sub() ShowAndClose(t))
                End If
            Catch ex As Exception
                failures.Add(t.Name & ": " & ex.ToString())
            End Try
        Next
        current = "SongEditor"
        For Each t In screens.Where(Function(s) GetType(iSongEditorPanel).IsAssignableFrom(s) AndAlso Not panelTypes.Contains(s))
            failures.Add(t.Name & ": not made by the song editor's sections")
        Next
        OnUI(Sub() watcher.Dispose())
        Assert.True(failures.Count = 0, String.Join(Environment.NewLine & Environment.NewLine, failures))
    End Sub

    ' While the sweep runs, answers each modal dialog a screen shows, declining where it can: an
    ' unexpected one is a failure.
    Private Shared Function AnswerDialogs() As Timer
        Dim tmr As New Timer With {.Interval = 150}
        AddHandler tmr.Tick, Sub()
                                 For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(d) Ready(d) AndAlso d.Modal AndAlso TypeOf d IsNot SongEditor).ToList()
                                     Dim mb = TryCast(f, frmMessageBox)
                                     Dim seen = current & " -> " & f.GetType().Name & " " & f.Text
                                     If Not expectedDialogs.Any(Function(x) seen.StartsWith(x)) Then failures.Add(seen & If(mb IsNot Nothing, ": " & mb.tbMessage.Text, ""))
                                     If mb IsNot Nothing Then
                                         If mb.Cancel_Button.Visible Then mb.Cancel_Button.PerformClick() Else mb.OK_Button.PerformClick()
                                     ElseIf f.CancelButton IsNot Nothing Then
                                         f.CancelButton.PerformClick()
                                     Else
                                         f.Close()
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        Return tmr
    End Function

    ' The editor as the song list's Add-song button opens it, each section opened in turn; returns
    ' the section panel types the editor made.
    Private Shared Function OpenSongEditorSections() As List(Of Type)
        Dim made As New List(Of Type)
        Dim songs = MibeVel.My.MyProject.Forms.AllSongs
        songs.Show()
        WhenShown(Of SongEditor)(Sub(ed)
                                     Try
                                         For Each btn In {ed.btnChords, ed.btnMusic, ed.btnLyrics, ed.btnTitles, ed.btnAuthor, ed.btnCat, ed.btnLib, ed.btnDetails, ed.btnBible, ed.btnLinks}
                                             btn.PerformClick()
                                             Application.DoEvents()
                                             ed.tsbReturn.PerformClick()
                                         Next
                                         For Each p In editorPanels
                                             Dim panel = GetType(SongEditor).GetField(p).GetValue(ed)
                                             If panel IsNot Nothing Then made.Add(panel.GetType())
                                         Next
                                     Catch ex As Exception
                                         failures.Add("SongEditor section: " & ex.ToString())
                                     End Try
                                     ed.Close()
                                 End Sub)
        Try
            songs.btnAddsong.PerformClick()
        Finally
            songs.Close()
        End Try
        Return made
    End Function

    ' Shows the screen (a user control on a host form) and closes it again.
    Private Shared Sub ShowAndClose(t As Type)
        Dim screen = MakeScreen(t)
        Dim frm = TryCast(screen, Form)
        If frm Is Nothing Then
            frm = New Form With {.Size = New Drawing.Size(900, 700)}
            screen.Dock = DockStyle.Fill
            frm.Controls.Add(screen)
        End If
        Try
            frm.Show()
            Application.DoEvents()
            ' What a user reads: a password box masks what is typed, and no placeholder stands as a text.
            For Each c In Descendants(frm)
                If TypeOf c Is TextBox AndAlso c.Name.Contains("Password") AndAlso CType(c, TextBox).PasswordChar = ChrW(0) Then failures.Add(t.Name & ": " & c.Name & " shows the password")
                If placeholders.Contains(c.Text) Then failures.Add(t.Name & ": " & c.Name & " reads " & c.Text)
            Next
        Finally
            frm.Close()
            frm.Dispose()
        End Try
    End Sub

    ' A screen made as its caller in the program makes it; those without arguments by their own
    ' constructor.
    Private Shared Function MakeScreen(t As Type) As Control
        Dim pdf = AppDomain.CurrentDomain.BaseDirectory & "Resources/PDFInstructionsPMAF.pdf"
        Select Case t.Name
            Case "LoginForm1"   ' the box window sets itself as the owner, which Load centres on
                Return New LoginForm1 With {.Owner = MibeVel.My.MyProject.Forms.frmHome}
            Case "ProcessImport"   ' the import callers hand over the songs to import
                Dim ds As New DataSet
                ds.Tables.Add("Songs")
                Return New ProcessImport With {.dsI = ds, .frmCaller = "OldEdition"}
            Case "AllSongsDetails"
                Dim pnl As New AllSongsDetails(New Song, Nothing, False)
                pnl.setTags()
                Return pnl
            Case "PMmediaplayer"
                Return New PMmediaplayer(MibeVel.My.MySettings.Default.fontctl, 1, CurrentUser.controlForeColour, CurrentUser.controlBackColour, CurrentUser.mainBackColour)
            Case "MediaDialog"
                Return New MediaDialog(New Song)
            Case "Tempo"
                Return New Tempo(CurrentUser.DefaultTempo, CurrentUser.Introsecs)
            Case "QuickHelp"
                Return New QuickHelp("Quick help", "", "", "", False)
            Case "ImportChordsPDF2"
                Return New ImportChordsPDF2(pdf, 5)
            Case "MusicImportPDF"
                Return New MusicImportPDF(pdf) With {.intStartPageNo = 1}
            Case "ViewPlaylist"
                Return New ViewPlaylist(0)
            Case "ViewPLLocal"
                Dim ds As New DataSet
                ds.Tables.Add("Songs").Columns.Add("Title")
                Return New ViewPLLocal(ds)
        End Select
        Return CType(Activator.CreateInstance(t), Control)
    End Function
End Class
