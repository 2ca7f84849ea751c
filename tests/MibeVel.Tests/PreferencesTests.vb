' Drives the preferences screen the way a user would and checks that each panel's change is saved,
' read back and shown. Every test wraps its work in Restoring, which snapshots the stored settings
' under the program's registry key and any named CurrentUser properties, runs the work on the UI
' thread, and then puts them back. Inside, Prefs opens Preferences from home or from Management,
' selects a tree node, hands its panel to the test and returns. PickColour sets a picker button's
' colour and answers its modal dialog. Each check then builds a new UserDetails to read the saved
' values back.
Imports System.Drawing
Imports System.Windows.Forms
Imports MibeVel
Imports Xunit

''' <summary>
''' Preferences: each panel of myPreferences saves its change under the user's settings, a new
''' CurrentUser (the next start) reads it back, and the screens that use it show it.
''' </summary>
Public Class PreferencesTests

    <Fact>
    Public Sub DisplayDefaultMusicOrChordsIsSaved()
        ' The name list holds only DisplayMode, so that CurrentUser property is put back after the
        ' test along with the registry values.
        Restoring("DisplayMode",
            Sub()
                Prefs(False, "Display", Sub(p As pnlDisplaySettings) p.btnMusic.PerformClick())
                ' A fresh UserDetails reads the saved settings rather than the in-memory
                ' CurrentUser, so this checks what the Music button wrote: 1, and after Chords, 0.
                Assert.Equal(1, New UserDetails().DisplayMode)
                Prefs(False, "Display", Sub(p As pnlDisplaySettings) p.btnChords.PerformClick())
                Assert.Equal(0, New UserDetails().DisplayMode)
            End Sub)
    End Sub

    <Fact>
    Public Sub ChordColourAndFontAreSavedAndUsedInTheChordEditor()
        ' An empty name list splits to no names, so only the registry is restored afterwards;
        ' CurrentUser's font and colour are put back through the panel at the end instead.
        Restoring("",
            Sub()
                Dim oldFont = CurrentUser.FontIndex, oldColour = CurrentUser.userRTFColour.ChordCol
                Dim blue = Color.FromArgb(0, 0, 200)
                Prefs(False, "Chord sheets", Sub(p As pnlColorSettings)
                                                 ' The combo must open on the index already saved for
                                                 ' the user.
                                                 Assert.Equal(oldFont, p.cbFont.SelectedIndex)
                                                 ' The font list, kept as an index, is each family once in name order, wherever the program lies.
                                                 Dim names = p.cbFont.Items.Cast(Of String).ToList()
                                                 ' Holding no duplicates and sorted ordinally, the
                                                 ' list equals its own distinct, ordered copy; any
                                                 ' repeat or misplaced name fails.
                                                 Assert.Equal(names.Distinct().OrderBy(Function(n) n, StringComparer.Ordinal), names)
                                                 ' The previews show a sample in the chosen font, the chord box a chord line in the chord
                                                 ' colour and the text box a lyric line in the text colour, on opening and after a change.
                                                 Dim shows = Sub(font As String, chord As Color)
                                                                 For Each box In {p.rtfChord, p.rtfText}
                                                                     Assert.Single(box.Lines)
                                                                     ' Selecting the last character of the single line
                                                                     ' makes SelectionFont and SelectionColor report that
                                                                     ' character's formatting.
                                                                     box.Select(box.TextLength - 1, 1)
                                                                     Dim colour = If(box Is p.rtfChord, chord, CurrentUser.userRTFColour.Textcol)
                                                                     ' Colours are compared by ARGB value, because Color
                                                                     ' equality also compares names, and a named colour
                                                                     ' would not equal the same ARGB built by FromArgb.
                                                                     Assert.Equal({font, colour.ToArgb.ToString}, {box.SelectionFont.Name, box.SelectionColor.ToArgb.ToString})
                                                                 Next
                                                             End Sub
                                                 shows(names(oldFont), oldColour)
                                                 ' The next font wraps round: with 10 names and
                                                 ' oldFont 9, the index becomes (9 + 1) Mod 10 = 0.
                                                 p.cbFont.SelectedIndex = (oldFont + 1) Mod p.cbFont.Items.Count
                                                 PickColour(p.cpbChordcolour, blue)
                                                 shows(names((oldFont + 1) Mod names.Count), blue)
                                             End Sub)
                Dim again As New UserDetails
                Assert.Equal((oldFont + 1) Mod pfc.Families.Length, again.FontIndex)
                Assert.Equal(blue.ToArgb, again.userRTFColour.ChordCol.ToArgb)
                ' The chord editor writes in the chosen font and colours a chord line in the chosen colour.
                Using ed As New EditChords2(True, New Song With {.SongFile = "{\rtf1 C  G  Am\par Amazing grace\par}", .SongKey = New SongKey(0) With {.CurrentKey = "C"}})
                    ed.LoadSettings()
                    ' Selecting "C" lets SelectionColor show the colour given to chord lines.
                    ed.rtbSong.Select(0, 1)
                    Assert.Equal(frmHome.fontFamilyAt(again.FontIndex).Name, ed.rtbSong.Font.FontFamily.Name)
                    Assert.Equal(blue.ToArgb, ed.rtbSong.SelectionColor.ToArgb)
                End Using
                ' Putting the old font and colour back through the panel restores both the stored
                ' value and CurrentUser, which Restoring was not given names for.
                Prefs(False, "Chord sheets", Sub(p As pnlColorSettings)
                                                 p.cbFont.SelectedIndex = oldFont
                                                 PickColour(p.cpbChordcolour, oldColour)
                                             End Sub)
            End Sub)
    End Sub

    <Fact>
    Public Sub ProgramColoursAreSavedFromManagementAndShownOnTheScreens()
        Restoring("",
            Sub()
                ' The current values are kept so the second visit can set them back through the
                ' panel.
                Dim back = CurrentUser.controlBackColour, fore = CurrentUser.controlForeColour
                Dim main = CurrentUser.mainBackColour, size = CurrentUser.ctlFontsize
                Dim linen = Color.FromArgb(250, 240, 230), ink = Color.FromArgb(20, 30, 40), sky = Color.FromArgb(200, 220, 240)
                Prefs(True, "Colours", Sub(p As pnlProgCols)
                                           PickColour(p.cpbCtlBack, linen)
                                           PickColour(p.cpbCtlFore, ink)
                                           PickColour(p.cpbMainBack, sky)
                                           p.nudFontsize.Value = 11
                                       End Sub)
                Dim again As New UserDetails
                Assert.Equal(linen.ToArgb, again.controlBackColour.ToArgb)
                Assert.Equal(ink.ToArgb, again.controlForeColour.ToArgb)
                Assert.Equal(sky.ToArgb, again.mainBackColour.ToArgb)
                ' ctlFontsize is a Single, so the NumericUpDown's decimal 11 is compared as 11.0F.
                Assert.Equal(11.0F, again.ctlFontsize)
                ' The screens' controls, bound to the settings, show them: here the preference tree.
                Prefs(True, "Colours", Sub(p As pnlProgCols)
                                           ' FindForm climbs from the panel to the hosting
                                           ' myPreferences. Opened again after the save, its tree
                                           ' shows the new colours and size.
                                           Dim tv = CType(p.FindForm(), myPreferences).tvPref
                                           Assert.Equal(linen.ToArgb, tv.BackColor.ToArgb)
                                           Assert.Equal(ink.ToArgb, tv.ForeColor.ToArgb)
                                           Assert.Equal(11.0F, tv.Font.Size)
                                           PickColour(p.cpbCtlBack, back)
                                           PickColour(p.cpbCtlFore, fore)
                                           PickColour(p.cpbMainBack, main)
                                           ' NumericUpDown.Value is Decimal, so the saved Single
                                           ' size is converted back with CDec.
                                           p.nudFontsize.Value = CDec(size)
                                       End Sub)
            End Sub)
    End Sub

    <Fact>
    Public Sub AnnotationColoursAreSaved()
        Restoring("PenColour HighlightColour AnnotTextColour DropAnnotColor",
            Sub()
                Dim cols = {Color.FromArgb(10, 20, 30), Color.FromArgb(200, 250, 0), Color.FromArgb(40, 0, 0), Color.FromArgb(0, 60, 0)}
                Prefs(False, "Annotations", Sub(p As pnlAnnotations)
                                                PickColour(p.cpbPencil, cols(0))
                                                PickColour(p.cpbHighlight, cols(1))
                                                PickColour(p.cpbText, cols(2))
                                                PickColour(p.cpbGallery, cols(3))
                                            End Sub)
                With New UserDetails
                    ' The four colours are listed in the order of the pickers above: pencil,
                    ' highlight, text and gallery.
                    Assert.Equal(cols.Select(Function(c) c.ToArgb), {.PenColour.ToArgb, .HighlightColour.ToArgb, .AnnotTextColour.ToArgb, .DropAnnotColor.ToArgb})
                End With
            End Sub)
    End Sub

    <Fact>
    Public Sub TempoIntroClickAndAutoAreSavedAndTheTestTicks()
        Restoring("TempoTick AutoTempo Introsecs",
            Sub()
                Prefs(False, "Tempo", Sub(p As pnlTempo)
                                          p.btnLED.PerformClick()
                                          p.btnAutoOn.PerformClick()
                                          p.tbsecs.Text = "7"
                                          p.btnTest.PerformClick()
                                          ' The Test button opens a Tempo window while the panel
                                          ' is still open. Its label starts with the default tempo
                                          ' of 120, which is checked as saved below.
                                          Assert.StartsWith("120", Application.OpenForms.OfType(Of Tempo)().Single().lblTempo.Text)
                                      End Sub)
                ' The test window goes with the screen it was opened from.
                Assert.Empty(Application.OpenForms.OfType(Of Tempo)())
                With New UserDetails
                    ' Clicking the LED button turns TempoTick off.
                    Assert.False(.TempoTick)
                    Assert.True(.AutoTempo)
                    Assert.Equal(7, .Introsecs)
                    Assert.Equal(120, .DefaultTempo)
                End With
            End Sub)
    End Sub

    <Fact>
    Public Sub PageTurningModeDelayAndLinesAreSaved()
        Restoring("PageTurnUse minDelay maxLines",
            Sub()
                Prefs(False, "Page turning", Sub(p As pnlPageTurning)
                                                 p.btnScroll.PerformClick()
                                                 ' Too long a delay is not kept, and does not stop the panel.
                                                 p.txtDelay.Text = "3000000"
                                                 ' Only this value stays: the delay typed in seconds,
                                                 ' 1.250, is stored as 1250.
                                                 p.txtDelay.Text = "1.250"
                                                 ' The item is chosen by its text, "30", and read
                                                 ' back as the integer 30.
                                                 p.cbLines.SelectedItem = "30"
                                             End Sub)
                With New UserDetails
                    ' The Scroll button stores page-turn mode 0.
                    Assert.Equal(0, .PageTurnUse)
                    Assert.Equal(1250, .minDelay)
                    Assert.Equal(30, .maxLines)
                End With
            End Sub)
    End Sub

    <Fact>
    Public Sub PlaylistAutoDisplayIsSaved()
        Restoring("AutoPL",
            Sub()
                Dim old = CurrentUser.AutoPL
                ' Flipping whatever value is stored keeps the test meaningful from either starting
                ' state.
                Prefs(False, "Playlist", Sub(p As pnlPLsettings) p.chkPLDisplay.Checked = Not old)
                Assert.Equal(Not old, New UserDetails().AutoPL)
            End Sub)
    End Sub

    <Fact>
    Public Sub WorshipMusicBibleAndLicenceAreSavedFromManagement()
        Restoring("UseBible CCLINo CCLIcountry",
            Sub()
                Prefs(True, "Worship music", Sub(p As pnlDisplayBible)
                                                 p.btnBible.PerformClick()
                                                 p.tbCCLI.Text = "123456"
                                                 ' The third area in the list is saved as country
                                                 ' code "ZA".
                                                 p.cbArea.SelectedIndex = 2
                                             End Sub)
                With New UserDetails
                    Assert.True(.UseBible)
                    Assert.Equal(123456, .CCLINo)
                    Assert.Equal("ZA", .CCLIcountry)
                End With
            End Sub)
    End Sub

    ''' <summary>
    ''' Opens Preferences from home (or from Management), clicks the node with the given text, works
    ''' its panel, and returns whence it came; the screen returned to is checked, then home is shown.
    ''' </summary>
    Private Sub Prefs(Of T As UserControl)(fromManagement As Boolean, node As String, work As Action(Of T))
        ' These are the program's default form instances, so clicks go to the very forms it shows.
        Dim forms = MibeVel.My.MyProject.Forms
        If fromManagement Then
            forms.frmHome.btnManagement.PerformClick()
            forms.Management.btnPreferences.PerformClick()
        Else
            forms.frmHome.btnPreferences.PerformClick()
        End If
        ' DoEvents lets the click's show and hide messages run before visibility is checked.
        Application.DoEvents()
        Dim prefs = forms.myPreferences
        Assert.True(prefs.Visible)
        ' Single throws unless exactly one node anywhere in the tree has this text.
        Dim n = AllNodes(prefs.tvPref.Nodes).Single(Function(x) x.Text = node)
        ' A node in a branch is reached by opening the branch (its plus box).
        If n.Parent IsNot Nothing Then n.Parent.Expand()
        prefs.tvPref.SelectedNode = n
        ' Exactly one panel of the requested type must sit in the right-hand pane once the node is
        ' selected.
        Dim panel = prefs.SplitContainer1.Panel2.Controls.OfType(Of T)().Single()
        Assert.True(panel.Visible)
        work(panel)
        prefs.tsbReturn.PerformClick()
        Application.DoEvents()
        Assert.False(prefs.Visible)
        If fromManagement Then
            Assert.True(forms.Management.Visible)
            ' Management's Start button takes the user back home, where the final check expects to
            ' be.
            forms.Management.tsbStart.PerformClick()
        End If
        Assert.True(forms.frmHome.Visible)
    End Sub

    ''' <summary>
    ''' Runs a job on the UI thread and then puts back the stored settings and the named
    ''' CurrentUser values, so that the other tests find the settings of a first use.
    ''' </summary>
    Private Sub Restoring(props As String, job As Action)
        Started()
        OnUI(Sub()
                 ' The subkey is opened writable so SetValue can restore it later; it must already
                 ' exist, or key is Nothing and the snapshot fails.
                 Dim key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\VeldaRa 5", True)
                 ' Every value under the key is copied before the job runs, so anything the job
                 ' changes can be written back.
                 Dim stored = key.GetValueNames().ToDictionary(Function(n) n, Function(n) key.GetValue(n))
                 ' Each space-separated name is read late-bound from CurrentUser, so any public
                 ' property can be named without code for each one.
                 Dim values = props.Split({" "c}, StringSplitOptions.RemoveEmptyEntries).ToDictionary(Function(n) n, Function(n) CallByName(CurrentUser, n, CallType.Get))
                 Try
                     job()
                 Finally
                     ' A job that failed half-way leaves the screen open: the next test starts at home.
                     For Each f In Application.OpenForms.OfType(Of myPreferences)().ToList() : f.Close() : Next
                     ' Showing home again lets the next test's Prefs start from the home screen.
                     MibeVel.My.MyProject.Forms.frmHome.Show()
                     For Each kv In stored : key.SetValue(kv.Key, kv.Value) : Next
                     ' CurrentUser gets back each named value, since its in-memory copy does not
                     ' reread the registry.
                     For Each kv In values : CallByName(CurrentUser, kv.Key, CallType.Let, kv.Value) : Next
                 End Try
             End Sub)
    End Sub

    Private Function AllNodes(nodes As TreeNodeCollection) As IEnumerable(Of TreeNode)
        ' Nodes are flattened depth-first, each parent followed by its descendants, at every
        ' depth.
        Return nodes.Cast(Of TreeNode)().SelectMany(Function(n) {n}.Concat(AllNodes(n.Nodes)))
    End Function

    ''' <summary>
    ''' The user picks the colour in the picker's colour dialog and presses OK.
    ''' </summary>
    Private Sub PickColour(btn As Syncfusion.Windows.Forms.ColorPickerButton, c As Color)
        ' The colour is set before the click, so the dialog opens on it and OK keeps it.
        btn.SelectedColor = c
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 ' The dialog is found by polling, because btn.PerformClick blocks
                                 ' inside the modal dialog until it closes. Timer ticks still run
                                 ' inside that modal loop.
                                 Dim dlg = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) Ready(f) AndAlso f.Modal)
                                 If dlg Is Nothing Then Exit Sub
                                 ' The timer is disposed before OK is clicked, so it cannot tick
                                 ' again and find a later dialog.
                                 tmr.Dispose()
                                 dlg.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                             End Sub
        tmr.Start()
        btn.PerformClick()
    End Sub
End Class
