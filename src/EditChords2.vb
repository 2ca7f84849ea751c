' Edits a song's chord sheet as rich text in rtbSong, where chord lines sit above lyric lines and
' "<page break>" lines split the pages. Edits that move chords, such as inserting chords or
' separator characters and transposing, are built on the hidden rtbTrans copy and then written
' back as whole RTF, after which the scroll position is restored. curKey and curCapoKey hold the
' key state, and fillKeys rebuilds the key combo, the transpose combo, the chord-builder combos
' and the used-chords list from curKey. The host calls LoadSettings after construction, IsValid
' and hasChanges before Save (edits) or setAddParams (new songs), then updateMySong to push the
' result into the in-memory song caches. Each Tag assignment raises Ontagchanged so the host can
' track the changed state, and the pFirst and mbsetTab flags stop event handlers from acting while
' the code refills their controls.
Imports VistaDB.Provider
Imports Syncfusion.Windows.Forms
Public Class EditChords2
    'an instance of an edit screen - the second version uses a table control
    Implements iSongEditorPanel

#Region "Class variables"
    ''' <summary>
    ''' Backing field for the mySong property: the song passed to New, whose SongFile, fSize,
    ''' language and key seed the editor.
    ''' </summary>
    Private pmySong As Song
    ''' <summary>
    ''' True when an existing song is edited: only then does Save write to the database, and only
    ''' when it is false does LoadSettings flag loaded text as changed at once.
    ''' </summary>
    Private mbEdit As Boolean
    Private mbSuccess As Boolean = False
    ''' <summary>
    ''' True while fillKeys or ToggleList refill the key combo, so cbKeys_SelectedIndexChanged and
    ''' chgChordsMinor ignore selections made by the code rather than the user.
    ''' </summary>
    Private pFirst As Boolean = True
    ''' <summary>
    ''' False while LoadSettings loads the RTF, so rtbSong_TextChanged does not flag a change; true
    ''' afterwards, which also enables the flat and sharp buttons.
    ''' </summary>
    Private mbfirst As Boolean = True
    ''' <summary>
    ''' Set by rtbSong_KeyDown when Tab is pressed and consumed by rtbSong_KeyPress, which then
    ''' types intSpace spaces in place of the tab character.
    ''' </summary>
    Private pTab As Boolean = False
    ''' <summary>
    ''' Sticky change flag: once hasChanges or a change method sets it, only LoadSettings clears it
    ''' again.
    ''' </summary>
    Private mbChanged As Boolean = False
    ''' <summary>
    ''' Error text read through errormessage; IsValid may set it to the keyword "checklines", which
    ''' tsbPreview_Click turns into a warning instead of showing it.
    ''' </summary>
    Private pErrmsg As String = ""
    ''' <summary>
    ''' Key the chord sheet is written in; its CurrentKey drives every key list in the panel and is
    ''' saved as the song key.
    ''' </summary>
    Public curKey As SongKey
    Public curCapoKey As SongKey
    ''' <summary>
    ''' Last transpose step read from chgKey, from -6 to +6; ChgKey_SelectedIndexChanged compares a
    ''' new step against it so an unchanged step does not reset the transpose key.
    ''' </summary>
    Private incVal As Short = 0
    Private fsizeInc As Integer = 10
    ''' <summary>
    ''' Hidden rich text buffers sized 5000 by 2000 with word wrap off, so each logical line stays
    ''' one line and Lines indexes match GetLineFromCharIndex; rtbTrans stages edits, rtbCopy holds
    ''' pasted or imported text before parsing.
    ''' </summary>
    Private rtbTrans, rtbDisplay, rtbHidden, rtbCapo, rtbCopy As RichTextBoxPrintCtrl
    Private keyBeforeCapo As String
    ''' <summary>
    ''' Spaces used in place of a tab when typing, pasting or importing; the tab radio items show 3,
    ''' 5 or 8, and setTabSpace persists the value.
    ''' </summary>
    Private intSpace As Integer = 5
    ''' <summary>
    ''' True while setTabSpace or a tab handler sets the tab radio items, so their CheckedChanged
    ''' handlers do not run again for the code's own changes.
    ''' </summary>
    Dim mbsetTab As Boolean = False
    ''' <summary>
    ''' Chord-naming language: the code splits chord roots by letter plus b or # for 0, by letter
    ''' plus s, es or is for 1, and by syllables such as "Sol" for 2.
    ''' </summary>
    Private pLanguage As Integer
    ''' <summary>
    ''' Language before the last changelanguage call, passed as the source language when chord names
    ''' are translated.
    ''' </summary>
    Private prevLanguage As Integer
    ''' <summary>
    ''' Value saved as ppsChords; Save and setAddParams keep it between 1 and the page count, and
    ''' Save also writes it into digits three and four of intimgtopage.
    ''' </summary>
    Private pps As Integer
    Private intDefaultDisplay As Integer
    ''' <summary>
    ''' Six-digit packed value saved as imgtopage; Save replaces its middle two digits with pps and
    ''' keeps the outer four.
    ''' </summary>
    Private intimgtopage As Integer
    ''' <summary>
    ''' Plain text of rtbSong just after LoadSettings parsed it (empty when the placeholder is
    ''' shown); hasChanges compares the current text against it.
    ''' </summary>
    Private strOrigText As String
    Private mbminor As Boolean
    ''' <summary>
    ''' Gray placeholder prompt: every method that edits the text first empties rtbSong when its
    ''' text still equals this, so the prompt is never parsed or saved.
    ''' </summary>
    Public strText As String = ""
    Private mbDisplayCapo As Boolean 'flag for a capo key with a Capo position
#End Region

#Region "Implementing the iSongEditor class"
    Public Delegate Sub TagChangedEventHandler(ByVal sender As Object, ByVal e As TagEventArgs)

    ''' <summary>
    ''' Raised from the Tag setter on every assignment, even when the value does not change, with
    ''' the new value wrapped in TagEventArgs.
    ''' </summary>
    Public Event Ontagchanged As TagChangedEventHandler

    ''' <summary>
    ''' Hides the control's own Tag so that each state change ("" for none, "changed" after an edit)
    ''' notifies the host through Ontagchanged.
    ''' </summary>
    Public Shadows Property Tag As Object
        Get
            Return MyBase.Tag
        End Get
        Set(value As Object)
            MyBase.Tag = value
            'tag holds the state (changed, no change, error...)
            'make the array variable and pass the value to it
            Dim msgval As New TagEventArgs(value)
            RaiseEvent Ontagchanged(Me, msgval)
        End Set
    End Property

    Public Property errormessage As String Implements iSongEditorPanel.errormessage
        Get
            Return pErrmsg
        End Get
        Set(value As String)
            pErrmsg = value
        End Set
    End Property
    ''' <summary>
    ''' Checks text, key, language and pages per screen in that order and stops at the first
    ''' difference; since mbChanged is never reset here, one true result stays true until
    ''' LoadSettings runs again.
    ''' </summary>
    Public Function hasChanges() As Boolean Implements iSongEditorPanel.hasChanges
        'check whether this songeditorpanel has made changes

        If mbChanged = False Then
            If rtbSong.Text <> strOrigText Then mbChanged = True
        End If
        If mbChanged = False Then
            ' A song with a saved OriginalKey is compared against that key, otherwise against its
            ' CurrentKey, matching how New chose the key that curKey starts from.
            If curKey.CurrentKey <> If(mySong.SongKey.OriginalKey Is Nothing, mySong.SongKey.CurrentKey, mySong.SongKey.OriginalKey) Then mbChanged = True
        End If
        If mbChanged = False Then
            If mySong.sLanguage <> pLanguage Then mbChanged = True
        End If
        If mbChanged = False Then
            If pps <> mySong.ppsChords Then mbChanged = True
        End If
        Return mbChanged

    End Function

    Public Function IsValid() As Boolean Implements iSongEditorPanel.IsValid
        'check whether all the requisite fields in this songeditorpanel are entered and valid
        If pps = 0 Then pps = 1 'can't display zero pages
        ' The placeholder counts as empty, so a song the user never typed into fails here with a
        ' displayable message.
        If rtbSong.Text = "" Or rtbSong.Text = strText Then
            pErrmsg = LanguageStrings.getLangMessage("There is nothing to display, you must insert text/chords first")
            Return False
        End If
        ' Side effect: validation rewrites rtbSong, trimming every line on the right and
        ' reparsing, before the lines are counted.
        trimLines()
        ' Too many lines with no page-break marker fails with the keyword only; for example, with
        ' maxLines 30, a 35-line sheet without "<page break>" is invalid, while the same sheet
        ' with one marker passes.
        If rtbSong.Lines.Length > CurrentUser.maxLines And InStr(rtbSong.Text, "<page break>") <= 0 Then
            pErrmsg = "checklines" 'VALUE NOT TO be displayed, key word for action
            Return False
        End If
        pErrmsg = ""
        Return True
    End Function

    ''' <summary>
    ''' Order matters: the hidden buffers must exist before doParse uses rtbTrans, and mbfirst stays
    ''' false while the RTF is loaded so rtbSong_TextChanged does not mark the song changed.
    ''' </summary>
    Public Sub LoadSettings() Implements iSongEditorPanel.LoadSettings
        'load the initial values into the panel, and test the state
        Tag = New Object
        ' Each Tag assignment raises Ontagchanged, so the host sees the state reset to "" before
        ' any edit.
        Tag = ""
        settoolstrip(ToolStrip1)
        settablelayout(tlpBuildChord, 1)
        settablelayout(tlpInsertChar, 1)
        settablelayout(tlpKeys, 1)
        setmenu(ContextMenuStrip1)
        setmenu(cmsPages)
        setPanel(Panel1)

        ' Highlights whichever of the major and minor buttons matches the key loaded in New.
        If mbminor = True Then
            btnscolour(btnmajor, False)
            btnscolour(btnminor, True)
        Else
            btnscolour(btnminor, False)
            btnscolour(btnmajor, True)
        End If
        ' The five buffers share the same set-up: invisible, unwrapped and wide enough that long
        ' chord lines are never broken into display lines.
        rtbCapo = New RichTextBoxPrintCtrl  'used to hold the text capo'd
        With rtbCapo
            .Visible = False
            .WordWrap = False
            .Width = 5000
            .Height = 2000
        End With
        rtbTrans = New RichTextBoxPrintCtrl  'used to hold the text transposed
        With rtbTrans
            .Visible = False
            .WordWrap = False
            .Width = 5000
            .Height = 2000
        End With
        rtbDisplay = New RichTextBoxPrintCtrl
        With rtbDisplay
            .Visible = False
            .WordWrap = False
            .Width = 5000
            .Height = 2000
        End With
        rtbHidden = New RichTextBoxPrintCtrl
        With rtbHidden
            .Visible = False
            .WordWrap = False
            .Width = 5000
            .Height = 2000
        End With
        rtbCopy = New RichTextBoxPrintCtrl  'used to hold the copied or imported text
        With rtbCopy
            .Visible = False
            .WordWrap = False
            .Width = 5000
            .Height = 2000
        End With
        mbfirst = False
        intimgtopage = mySong.ImgToPage
        rtbSong.BackColor = CurrentUser.userRTFColour.BackColour
        ' Loads the stored RTF, then fillKeys builds all key lists from curKey before the editor
        ' font is applied.
        rtbSong.Rtf = mySong.SongFile
        intSpace = CurrentUser.tabValue
        setTabSpace()
        fillKeys()
        mbfirst = False
        rtbSong.Font = New Drawing.Font(ff, CurrentUser.ctlFontsize)
        rtbSong.SelectionFont = New Drawing.Font(ff, CurrentUser.ctlFontsize, CurrentUser.fstyle)
        ' An empty song shows the gray prompt and records an empty original text, so any typing
        ' makes hasChanges return true.
        If rtbSong.Text = "" Then
            strText = "[Type here, paste from clipboard or import file]"
            setText()
            strOrigText = ""
        Else
            ' Existing text is parsed first and the snapshot is taken afterwards, so reformatting
            ' by the parser alone does not count as a change.
            doParse()
            strOrigText = rtbSong.Text
        End If
        mbChanged = False
        ' From here on, text edits raise Tag changes through rtbSong_TextChanged, and the flat and
        ' sharp buttons become active.
        mbfirst = True

        ' A new song (mbEdit false) that already has text, for example copied from another song,
        ' is marked changed at once so the host offers to save it.
        If strOrigText <> "" Then
            If Not mbEdit Then
                Tag = "changed"
                mbChanged = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the box with the prompt, colours it gray and leaves the caret at the start with
    ''' nothing selected.
    ''' </summary>
    Private Sub setText()
        With rtbSong
            .Text = strText
            .SelectionStart = 0
            .SelectionLength = .TextLength
            .SelectionColor = Color.Gray
            .SelectionLength = 0
        End With

    End Sub

    ''' <summary>
    ''' Only writes when mbEdit is true; new songs are written through setAddParams. Errors are not
    ''' thrown but left in pErrmsg for the host to read through errormessage.
    ''' </summary>
    Public Sub Save(cmd As VistaDBCommand) Implements iSongEditorPanel.Save
        'update the screen to the Vista database for this song id

        Dim strkey As String
        Dim strChordSheet As String
        Dim newsong As Song
        Dim songid As Integer
        Dim chk As Integer
        Dim intcapo As Integer

        ' The capo flag is stored as 1 or 0 in the DisplayCapo column.
        If mbDisplayCapo = True Then
            intcapo = 1
        Else
            intcapo = 0
        End If
        If rtbSong.Text = strText Then rtbSong.Text = ""

        songid = mySong.SongID
        'update the songs table
        newsong = New Song
        newsong.sLanguage = pLanguage
        newsong.fSize = mySong.fSize
        newsong.SongFile = rtbSong.Rtf
        newsong.getPages()
        If pps = 0 Then pps = 1
        If newsong.Pages = 0 Then
            pps = 1
        ElseIf pps > newsong.Pages Then
            pps = newsong.Pages
        End If

        ' Runs after the page count was taken, so the count reflects the RTF before reparsing.
        doParse() 'will reformat and get the chord positions back into the text
        If mbEdit Then
            Try
                ' Worked example: intimgtopage 4567 formats as "004567"; with pps 3 this becomes
                ' "00" + "03" + "67", stored as 367.
                Dim strimg As String = Format(intimgtopage, "000000")
                strimg = Mid(strimg, 1, 2) + Format(pps, "00") + Mid(strimg, 5, 2)
                intimgtopage = CInt(strimg)
                cmd.CommandType = CommandType.Text
                strChordSheet = rtbSong.Text
                strkey = rtbSong.Rtf
                If strChordSheet Is Nothing Then strChordSheet = ""
                cmd.Parameters.Clear()
                ' Text values go in as parameters while the numeric values are concatenated into
                ' the SQL; the key is stored under its English chord name, or "" when
                ' getEnglishChord returns Nothing.
                cmd.Parameters.AddWithValue("@SongKey", If(getEnglishChord(Me.curKey.CurrentKey), ""))
                cmd.Parameters.AddWithValue("@SongFile", strkey)
                cmd.Parameters.AddWithValue("@ChordSheet", strChordSheet)
                cmd.CommandText = "Update songs set maintdate = GETDATE(), imgtopage = " & intimgtopage & ", SongKey = @SongKey, DefaultDisplay = " & intDefaultDisplay & ", SongFile = @SongFile, ChordSheet = @ChordSheet, [Language] = " & pLanguage & ", ppsChords = " & pps & ", DisplayCapo = " & intcapo & " where songID = " & songid

                chk = cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
                ' Anything but exactly one updated row is reported as a failure through pErrmsg.
                If chk <> 1 Then
                    pErrmsg = "Cannot update song with chord changes"
                Else
                    pErrmsg = ""
                End If
            Catch ex As Exception
                pErrmsg = ex.Message
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Pushes the editor state into mySong, the curSongs cache entry for the same id, and every
    ''' playlist entry for this song, so other screens pick up the new key, language and text
    ''' without reloading.
    ''' </summary>
    Public Sub updateMySong() Implements iSongEditorPanel.updateMySong
        Dim prevkey, curplkey As String
        prevkey = mySong.SongKey.CurrentKey
        mySong.sLanguage = pLanguage
        mySong.ChordLines = Nothing
        ' Chord lines are rebuilt from the current text and shared with the cached song object.
        getChordLines(rtbSong, mySong)
        CType(curSongs(CStr(mySong.SongID)), Song).ChordLines = mySong.ChordLines
        'code to maintain the curPlaylist with any changes
        If curPlaylist IsNot Nothing Then
            ' For each playlist entry of this song, the playlist's target key is worked out from
            ' the old key and PLTransVal, the current key is then replaced by the edited key, and
            ' the transpose value is recalculated from the new key to the same target key.
            For intP1 As Integer = 1 To curPlaylist.SongList.Count
                If curPlaylist.SongList(intP1 - 1).Details.SongID = mySong.SongID Then
                    Dim pl As PLSong = curPlaylist.SongList(intP1 - 1)
                    pl.Details.sLanguage = pLanguage
                    prevkey = pl.Details.SongKey.CurrentKey
                    pl.Details.SongKey.setTransposeKey(pl.PLTransVal)
                    curplkey = pl.Details.SongKey.TransposeKey
                    pl.Details.SongKey.CurrentKey = curKey.CurrentKey
                    pl.Details.SongKey.TransposeKey = curplkey
                    pl.Details.SongKey.getTransVal()
                    pl.PLTransVal = pl.Details.SongKey.TransValue

                    ' The playlist's capo key follows the new current key, and its capo display
                    ' flag follows this editor's.
                    pl.PLCapoKey.CurrentKey = pl.Details.SongKey.CurrentKey
                    pl.PLDisplayCapoChords = mbDisplayCapo
                    pl.PLCapoKey.getTransVal()
                    pl = Nothing
                End If
            Next
        End If

        Dim cursong As Song = CType(curSongs(mySong.SongID.ToString), Song)
        cursong.sLanguage = pLanguage
        cursong.SongKey = curKey
        cursong.SongFile = rtbSong.Rtf
        ' The edited key becomes the song's original key, so a later hasChanges compares against
        ' it.
        curKey.OriginalKey = curKey.CurrentKey
        cursong.SongKey = curKey
        cursong.SongKey.keyFlat = curKey.keyFlat
        cursong.SongKey.originalkeyFlat = cursong.SongKey.keyFlat
        cursong.ppsChords = pps
        cursong.DisplayText = rtbSong.Rtf
        cursong.getPages()
        cursong.CapoKey = curCapoKey
        cursong.DisplayCapoChords = mbDisplayCapo
        ' A song whose chord text is empty falls back to display mode 1; otherwise the chosen
        ' default display is used for both the default and current display.
        If rtbSong.Text = "" Then
            cursong.defaultDisplay = 1
            cursong.curDisplay = 1
        Else
            cursong.defaultDisplay = intDefaultDisplay
            cursong.curDisplay = intDefaultDisplay
        End If
        cursong = Nothing
    End Sub
#End Region

#Region "New set up"
    ''' <summary>
    ''' Copies the song's key, minor flag, flat setting, capo key, language, pages per screen and
    ''' default display into editor state; LoadSettings must be called afterwards to fill the
    ''' controls.
    ''' </summary>
    Public Sub New(ByVal thisEdit As Boolean, ByVal thisSong As Song)
        MyBase.New()
        InitializeComponent()
        mbEdit = thisEdit
        pmySong = thisSong
        curKey = New SongKey(mySong.sLanguage)
        curCapoKey = New SongKey(mySong.sLanguage)
        curCapoKey.TransposeKey = mySong.CapoKey.TransposeKey
        ' Without an OriginalKey only the key name is taken; the minor flag and flat setting are
        ' copied only from a song that has one.
        If mySong.SongKey.OriginalKey Is Nothing Then
            curKey.CurrentKey = mySong.SongKey.CurrentKey.ToString
        Else
            curKey.CurrentKey = mySong.SongKey.OriginalKey.ToString
            mbminor = mySong.SongKey.Minor
            curKey.Minor = mbminor
            curCapoKey.Minor = mbminor
            curKey.keyFlat = mySong.SongKey.keyFlat
        End If
        ' The capo key starts from the same key as curKey, with its transpose key taken from the
        ' song's capo key.
        curCapoKey.CurrentKey = curKey.CurrentKey 'original key

        mbDisplayCapo = mySong.DisplayCapoChords
        pLanguage = mySong.sLanguage
        prevLanguage = mySong.sLanguage
        ' Temporary size 12; LoadSettings applies the user's control font size.
        rtbSong.Font = New Drawing.Font(ff, 12, CurrentUser.fstyle)

        intDefaultDisplay = mySong.defaultDisplay
        pps = mySong.ppsChords
        ' Overwrites the font size on the song passed in, so every later font built from
        ' mySong.fSize uses the user's setting.
        mySong.fSize = CurrentUser.ctlFontsize

    End Sub

    Public Property mySong As Song Implements iSongEditorPanel.mySong
        Get
            Return pmySong
        End Get
        Set(value As Song)
            pmySong = value
        End Set
    End Property

    Public Sub AddToList() Implements iSongEditorPanel.AddToList

    End Sub

    Public Sub RemoveFromList() Implements iSongEditorPanel.RemoveFromList

    End Sub

    ''' <summary>
    ''' intChg 0 marks a user change and sets Tag only if no state is recorded yet; any other value
    ''' just stores the display mode.
    ''' </summary>
    Public Sub changeDefDisplay(ByVal intDefDisplay As Integer, intChg As Integer)
        intDefaultDisplay = intDefDisplay
        If intChg = 0 Then
            mbChanged = True
            If Me.Tag = "" Then Tag = "changed"
        End If
    End Sub
    ''' <summary>
    ''' Same rule as changeDefDisplay; intarchive replaces intimgtopage, whose middle two digits
    ''' Save later overwrites with pps.
    ''' </summary>
    Public Sub changepps(ByVal intpps As Integer, ByVal intarchive As Integer, ByVal intChg As Integer)
        pps = intpps
        intimgtopage = intarchive
        If intChg = 0 Then
            mbChanged = True
            If Me.Tag = "" Then Tag = "changed"
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds curKey and curCapoKey in the new language by translating their key names from the
    ''' previous language, keeps the flat preference of the current key, and derives the capo key's
    ''' flat setting from its translated transpose key before refilling all lists and retranslating
    ''' every chord in the text.
    ''' </summary>
    Public Sub changelanguage(intLang As Integer)
        'changes the language, so changes the keys incl. the used chords in the list box
        Dim pstrChord As String
        Dim pstrTrans As String
        Dim pFlat As Boolean
        prevLanguage = pLanguage
        pLanguage = intLang
        pstrChord = curKey.CurrentKey
        pstrTrans = curCapoKey.TransposeKey
        pFlat = curKey.keyFlat
        curKey = New SongKey(pLanguage)
        curKey.CurrentKey = translatedKey(pstrChord, pLanguage, prevLanguage)
        curKey.keyFlat = pFlat
        curCapoKey = New SongKey(pLanguage)
        With curCapoKey
            .keyFlat = False
            .TransposeKey = translatedKey(pstrTrans, pLanguage, prevLanguage)
            .setflat(.TransposeKey)
            .chgFlat(.TransposeKey)
        End With

        curKey.Minor = mbminor
        curCapoKey.Minor = mbminor
        fillKeys()
        'change all the chords in the song to the selected language
        ParseandTranslateText(rtbSong, mySong.fSize, pLanguage, prevLanguage)
        ' A language change is always treated as an edit, even if the chord text holds no chords.
        mbChanged = True
        Tag = "changed"
    End Sub

    Private Sub setchordsheetdetails()
        Dim mySng As Song
        mySng = mySong
        rtbSong.Rtf = mySng.SongFile
        mySng.SongKey.keyFlat = mySng.SongKey.originalkeyFlat
        mySng = Nothing
    End Sub

    ''' <summary>
    ''' Values other than 3, 5 or 8 leave the radio items as they are; a value that differs from the
    ''' user's saved setting is stored, and errors while saving are ignored.
    ''' </summary>
    Private Sub setTabSpace()
        mbsetTab = True
        Select Case intSpace
            Case 3
                tab3.Checked = True
                tab5.Checked = False
                tab8.Checked = False
            Case 5
                tab3.Checked = False
                tab5.Checked = True
                tab8.Checked = False
            Case 8
                tab3.Checked = False
                tab5.Checked = False
                tab8.Checked = True
        End Select
        mbsetTab = False
        Try
            If intSpace <> CurrentUser.tabValue Then
                CurrentUser.tabValue = intSpace
                CurrentUser.saveTabValue()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Order: flat spelling of the current key, then the transpose list, the chord builder, the key
    ''' combo and finally the used chords; pFirst is true while the key combo is filled and selected
    ''' so the selection is not taken as a user key change.
    ''' </summary>
    Private Sub fillKeys()
        pFirst = True 'because of the combo index changed event
        cbKeys.Items.Clear()
        curKey.chgFlat(curKey.CurrentKey)
        setChgKey()
        fillKeycbo()
        ' AllKeys is a one-based collection, so combo index i holds AllKeys item i + 1, which
        ' ToggleList relies on when relabelling.
        For intchord As Short = 1 To Me.curKey.AllKeys.Count
            cbKeys.Items.Add(curKey.AllKeys.Item(intchord).ToString)
        Next
        If mySong IsNot Nothing Then

            cbKeys.SelectedItem = curKey.CurrentKey
        End If

        pFirst = False
        FillUsedChords()
    End Sub

    ''' <summary>
    ''' Builds the chord from root, addition, number and bass in that order; index 0 of each
    ''' optional combo is "(None)", and a bass equal to the root is skipped. For example root D,
    ''' number 7 and bass A give "D7/A".
    ''' </summary>
    Private Sub btnAddChord_Click(sender As Object, e As EventArgs) Handles btnAddChord.Click
        'add the chord selected from the chord builder
        Dim strchord As String = ""

        If cbChord.SelectedIndex >= 0 Then
            strchord = cbChord.SelectedItem.ToString
        Else
            ShowMessageBox("You must select a chord first!", "No chord selected", "OK", "")
            cbChord.Focus()
            Exit Sub
        End If

        If cbAdd.SelectedIndex > 0 Then
            strchord += cbAdd.SelectedItem.ToString
        End If
        If cbNum.SelectedIndex > 0 Then
            strchord += cbNum.SelectedItem.ToString
        End If
        If cbBass.SelectedIndex > 0 And cbBass.Text <> cbChord.Text Then
            strchord += "/" + cbBass.SelectedItem.ToString
        End If
        InsertChord(strchord)
        AddChordtoList(strchord)
        popupChords.HidePopup()
    End Sub
    ''' <summary>
    ''' Case-sensitive exact match: an existing chord is only selected, a new one is appended and
    ''' selected.
    ''' </summary>
    Private Sub AddChordtoList(ByVal str As String)
        ' add to the list if not already there
        If lbChords.Items.Count > 0 Then
            For intchk As Integer = 0 To lbChords.Items.Count - 1
                If str = lbChords.Items(intchk).ToString Then
                    'already set, so skip it
                    lbChords.SelectedIndex = intchk
                    Exit Sub
                End If
            Next
        End If
        lbChords.Items.Add(str)
        lbChords.SelectedIndex = lbChords.Items.Count - 1
    End Sub
    ''' <summary>
    ''' Puts the chord on the chord line above the caret's lyric line, creating or padding that line
    ''' as needed and keeping a separator on each side of the chord; the work is done on rtbTrans
    ''' and copied back, after which the scroll position is restored.
    ''' </summary>
    Public Sub InsertChord(ByVal strChord As String)
        'inserts a chord on the chordline the position of the caret (chord exists, number/add/bass added)
        Dim intline As Integer
        Dim strsp As String
        Dim stradd As String
        Dim intcurrline As Integer
        Dim intline2 As Integer
        Dim firstcharline As Integer
        Dim curpos As Integer
        Dim firstcharcurline As Integer
        Dim blnSpaced As Boolean

        If rtbSong.Text = strText Then rtbSong.Text = ""
        ' Replacing the whole RTF moves the view, so the first visible line is saved here and
        ' restored at the end.
        Dim intscroll As Integer = MoveDisplay.FirstVisibleLine(rtbSong)

        rtbTrans.Rtf = rtbSong.Rtf
        rtbTrans.SelectionStart = rtbSong.SelectionStart
        With rtbTrans
            intcurrline = .GetLineFromCharIndex(.SelectionStart)
            firstcharcurline = .GetFirstCharIndexOfCurrentLine
            curpos = .SelectionStart
            ' Column of the caret within its line, later used to find the same column on the chord
            ' line.
            Dim intpos2 As Integer = curpos - firstcharcurline
            If .Text = "" Then
                'add one carriage return so the .lines return one element
                .SelectedText = vbCrLf
                .SelectionStart = 0
            End If
            ' On a blank line the chord is placed at the caret without creating a chord line.
            If Trim(.Lines(intcurrline)) <> "" Then
                ' On a lyric line, a chord line is created above it when the line is the first one
                ' or the line above is not already a chord line; the lyric then moves down one
                ' line.
                If Not IsChordLn(.Lines(intcurrline), pLanguage) Then
                    If intcurrline = 0 Then
                        CreateChordLine(intcurrline, intpos2)
                        intcurrline += 1
                    Else
                        If Not IsChordLn(.Lines(intcurrline - 1), pLanguage) Then
                            CreateChordLine(intcurrline, intpos2)
                            intcurrline += 1
                        End If
                    End If
                    firstcharcurline = .GetFirstCharIndexFromLine(intcurrline)
                    curpos = firstcharcurline + intpos2
                    ' Moves the caret to the same column on the chord line above the lyric line.
                    If intcurrline > 0 Then
                        intline = intcurrline - 1
                        firstcharline = .GetFirstCharIndexFromLine(intline)
                        .SelectionStart = firstcharline + intpos2
                        ' The chord line is shorter than the caret column, so spaces are added at
                        ' its end to reach it. Example: chord line starting at 10 with four
                        ' characters, lyric line starting at 15, column 8: characters 19 to 22 of
                        ' the lyric are measured, four spaces go in at 14, and the caret lands at
                        ' column 8 of the chord line.
                        If .SelectionStart >= firstcharcurline Then
                            .SelectionStart = firstcharcurline + (firstcharcurline - firstcharline - 1)
                            .SelectionLength = curpos - .SelectionStart
                            ' Tabs in the measured lyric span count as five spaces here when
                            ' working out the padding.
                            strsp = Replace(.SelectedText, vbTab, Space(5))
                            strsp = Space(strsp.Length)
                            .SelectionStart = firstcharcurline - 1
                            .SelectionLength = 0
                            .SelectedText = strsp
                            curpos = curpos + strsp.Length
                        End If
                    End If
                End If
                .SelectionLength = 0
                'add a space before the chord so it doesn't overlap with the preceding chord?
                If .SelectionStart > .GetFirstCharIndexOfCurrentLine Then
                    ' If the caret is inside a chord, it moves right to the end of that chord so
                    ' the new chord does not merge with it; a line-break character or the end of
                    ' the text ends the walk, and a space is added when no separator was reached.
                    stradd = Mid(.Text, .SelectionStart, 1)
                    blnSpaced = False
                    Do
                        If InStr(" |:" & vbTab, stradd) > 0 Then
                            blnSpaced = True
                            Exit Do
                        End If
                        If InStr(vbCrLf & vbCrLf, stradd) > 0 Then
                            .SelectedText = " "
                            blnSpaced = True
                            Exit Do
                        End If
                        If .TextLength <= .SelectionStart + 1 Then
                            Exit Do
                        Else
                            stradd = Mid(.Text, .SelectionStart + 1, 1)
                            If InStr(vbCrLf & vbCrLf, stradd) = 0 Then
                                .SelectionStart += 1
                            End If
                        End If
                    Loop
                    If Not blnSpaced Then .SelectedText = " "
                End If

                ' Guarantees a space, bar, colon or tab just before the new chord; curpos tracks
                ' the added space.
                If .SelectionStart > .GetFirstCharIndexOfCurrentLine Then
                    stradd = Mid(.Text, .SelectionStart, 1)
                    If InStr(" |:" & vbTab, stradd) <= 0 Then
                        .SelectedText = " "
                        curpos += 1
                    End If
                End If
            End If

            ' The chord takes the song font size and the user's chord colour, so the parser
            ' recognises the line as a chord line.
            .SelectionFont = New Drawing.Font(ff, mySong.fSize, CurrentUser.fstyle)
            .SelectionColor = CurrentUser.userRTFColour.ChordCol
            .SelectedText = strChord
            stradd = Mid(.Text, .SelectionStart, 1)
            If InStr(" |:(" & vbTab, stradd & vbCrLf) <= 0 Then
                .SelectedText = " "
                curpos += 1
            End If
            curpos += strChord.Length
            intline2 = .GetLineFromCharIndex(.SelectionStart)
            .SelectionStart = curpos
            .SelectionLength = 0
            If intcurrline > intline2 AndAlso curpos - .GetFirstCharIndexFromLine(intcurrline) + strChord.Length <= .Lines(intcurrline).Length Then
                .SelectionStart += strChord.Length
            End If
            'make sure the caret isn't in the chord line after adding the characters
        End With

        ' The finished edit replaces rtbSong's whole RTF, and the caret is taken from the buffer.
        rtbSong.Rtf = rtbTrans.Rtf

        rtbSong.SelectionStart = rtbTrans.SelectionStart
        rtbSong.Focus()
        Dim intcurrline2 As Integer = rtbSong.GetLineFromCharIndex(rtbSong.SelectionStart)

        If intcurrline2 >= intscroll Then
            'need to put it in because the scroll is moving on inserting chars in the middle
            Dim intscroll2 As Integer = MoveDisplay.FirstVisibleLine(rtbSong)
            Try
                MoveDisplay.ScrollTo(rtbSong, intscroll - intscroll2)

            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Inserts a line of spaces as long as the caret column, followed by a line break, at the start
    ''' of line intLine in rtbTrans; the column comes from rtbSong, which matches rtbTrans because
    ''' the buffer was just copied from it. Column 6 gives six spaces.
    ''' </summary>
    Private Sub CreateChordLine(ByVal intLine As Integer, ByVal fCharno As Integer)
        'creates a chord line at the current line above the text line
        Dim fblank As String = rtbSong.Lines(intLine).Substring(0, fCharno)
        fblank = Space(fblank.Length)
        Dim intselstart As Integer
        With rtbTrans
            intselstart = .GetFirstCharIndexFromLine(intLine)
            .SelectionStart = intselstart
            .SelectionLength = 0
            .SelectedText = fblank & vbCrLf
        End With


    End Sub

    Private Sub lbChords_Click(sender As Object, e As EventArgs) Handles lbChords.Click
        'select a chord from the list, if it is not there already add it to the palette

        If lbChords.SelectedIndex >= 0 Then
            ' Clicking a listed chord inserts it at the caret in the same way as the chord
            ' builder.
            InsertChord(lbChords.SelectedItem.ToString)
        End If

    End Sub

    ''' <summary>
    ''' Acts only when the flat preference actually changes. Minor keys C, F and G (and Do, Fa,
    ''' Sol), or a black key spelled the other way, are respelled to their enharmonic equivalent,
    ''' the chords are rewritten with a zero transposition, and the used-chords list and all combos
    ''' are relabelled.
    ''' </summary>
    Private Sub ToggleList(ByVal pFlat As Boolean)
        'swaps sharps/flats and if minor goes from #'s after minor/major root keys, and the reverse
        Dim chk As Integer
        Dim strchord As String = ""
        Dim intselKey As Integer = cbKeys.SelectedIndex
        Dim intselChgKey As Integer = chgKey.SelectedIndex
        Dim blnSet As Boolean = False
        With curKey
            If .keyFlat <> pFlat Then
                .keyFlat = pFlat
                If .Minor Then
                    Select Case .CurrentKey
                        Case "C", "F", "G", "Do", "Fa", "Sol"
                            'these become #
                            blnSet = True
                    End Select
                End If
                If .isFlat(.CurrentKey) <> pFlat And .isWhite(.CurrentKey) = False Then
                    blnSet = True
                End If
                ' Respelling resets the transposition to zero, so TransposeAll rewrites every
                ' chord line in the new spelling without moving any chord.
                If blnSet Then
                    .CurrentKey = .enharmonicEquivalent(.CurrentKey)
                    .chgFlat(.CurrentKey)
                    .TransposeKey = .CurrentKey
                    .TransValue = 0
                    TransposeAll()
                    pFirst = False
                    For intpos = 0 To lbChords.Items.Count - 1
                        strchord = lbChords.Items(intpos)

                        ' Extracts each used chord's root: for language 2, "Solb7" gives "Solb",
                        ' "Rem" gives "Re" and "Sib" gives "Sib"; for the others, "Bbm7" gives
                        ' "Bb", "Fism" gives "Fis", "Es" gives "Es" and "Am" gives "A".
                        If pLanguage = 2 Then
                            'sing languages Italian/Spanish
                            If strchord.Length > 2 Then
                                If Mid(strchord, 1, 3) = "Sol" Then
                                    If strchord.Length > 3 Then
                                        Select Case Mid(strchord, 4, 1)
                                            Case "b", "#"
                                                strchord = Mid(strchord, 1, 4)
                                            Case Else
                                                strchord = "Sol"
                                        End Select
                                    Else
                                        strchord = "Sol"
                                    End If
                                Else
                                    Select Case Mid(strchord, 3, 1)
                                        Case "b", "#"
                                            strchord = Mid(strchord, 1, 3)
                                        Case Else
                                            strchord = Mid(strchord, 1, 2)
                                    End Select
                                End If
                            End If
                        Else
                            If strchord.Length > 1 Then
                                Select Case Mid(strchord, 2, 1)
                                    Case "b", "#", "s"
                                        strchord = Mid(strchord, 1, 2)
                                    Case Else
                                        Select Case Mid(strchord, 2, 2)
                                            Case "es", "is"
                                                strchord = Mid(strchord, 1, 3)
                                            Case Else
                                                strchord = Mid(strchord, 1, 1)
                                        End Select
                                End Select
                            Else
                                strchord = Mid(strchord, 1, 1)
                            End If
                        End If
                        ' Every occurrence of the root text in the listed chord is replaced by its
                        ' enharmonic equivalent.
                        lbChords.Items(intpos) = Replace(lbChords.Items(intpos), strchord, .enharmonicEquivalent(strchord))
                    Next
                Else
                    .chgFlat(.CurrentKey)
                End If

            End If
            chk = 0


            Try
                ' Relabels the thirteen transpose entries from +6 down to -6 in the new spelling;
                ' errors stop the relabelling and are ignored.
                For intpos = 6 To -6 Step -1
                    .Transpose(.CurrentKey, CShort(intpos))
                    If (intpos > 0) Then
                        chgKey.Items(chk) = "+" & intpos.ToString & " (" & .AllKeys(.TransKeyPos).ToString & ")"
                    Else
                        chgKey.Items(chk) = intpos.ToString & " (" & .AllKeys(.TransKeyPos).ToString & ")"
                    End If
                    chk += 1
                Next

            Catch

            End Try
            Try
                ' pFirst stops the key combo's change handler while the items are relabelled and
                ' the previous selections restored.
                pFirst = True
                'update the combo boxes
                For chk = 0 To Me.cbKeys.Items.Count - 1
                    cbKeys.Items(chk) = .AllKeys.Item(chk + 1).ToString
                Next
                For chk = 0 To Me.cbChord.Items.Count - 1
                    cbChord.Items(chk) = .RootKeys.Item(chk + 1).ToString
                Next
                ' The bass combo starts at 1 because item 0 is "(None)", so item i holds root key
                ' i.
                For chk = 1 To Me.cbBass.Items.Count - 1
                    cbBass.Items(chk) = .RootKeys.Item(chk).ToString
                Next
                cbKeys.SelectedIndex = intselKey
                chgKey.SelectedIndex = intselChgKey
            Catch

            End Try
            pFirst = False
        End With

    End Sub

    ''' <summary>
    ''' Index 0 is +6, index 6 is 0 and index 12 is -6. A negative index, for example while
    ''' setChgKey clears the list, is ignored.
    ''' </summary>
    Private Sub ChgKey_SelectedIndexChanged(sender As Object, e As EventArgs) Handles chgKey.SelectedIndexChanged
        'when the transpose dropdown is changed, the chords in the text are transposed
        Dim inta As Short
        If chgKey.SelectedIndex < 0 Then Exit Sub
        inta = CShort(6 - chgKey.SelectedIndex)
        ' The transpose target is only recalculated when the step differs from the last one taken.
        If inta <> incVal Then
            incVal = inta
            curKey.setTransposeKey(incVal)
            curKey.TransValue = incVal
        End If
        ' With text selected the user chooses: ShowMessageBox returns OK for Yes, which transposes
        ' the selection only, and Cancel for No, which transposes everything and adopts the new
        ' key.
        If inta <> 0 Then
            If rtbSong.SelectionLength > 0 Then

                Select Case ShowMessageBox("Transpose selected text only?" & vbCrLf & "Press No to transpose all.", "Text is selected", "Yes", "No")
                    Case DialogResult.OK 'Yes response
                        TransposeSelection()
                    Case DialogResult.Cancel 'No response
                        TransposeAll()
                        TransposeCurKey()
                    Case Else
                End Select
            Else
                'chords to the end of the chord sheet are transposed
                TransposeAll()
                TransposeCurKey()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selecting the new key in cbKeys runs cbKeys_SelectedIndexChanged, which resets incVal and
    ''' rebuilds the transpose list at index 6, so the same step is not applied twice.
    ''' </summary>
    Private Sub TransposeCurKey()
        'transpose the actual key down the same amount as the chord sheet chords
        curKey.CurrentKey = curKey.TransposeKey
        curKey.TransValue = 0
        cbKeys.SelectedItem = curKey.TransposeKey

    End Sub

    ''' <summary>
    ''' Walks every line of a copy of the text, resetting it to the song font size (keeping italics)
    ''' and to the text colour, and rewriting each chord line through TransposedChordLine with
    ''' curKey's transposition; the copy then replaces rtbSong.
    ''' </summary>
    Private Sub TransposeAll()
        Dim fsize As Single = mySong.fSize
        Dim chk As Integer = 0
        If rtbSong.Text = strText Then rtbSong.Text = ""
        rtbTrans.Rtf = rtbSong.Rtf

        Try
            With rtbTrans
                Dim selstart As Integer = .SelectionStart
                For chk = 0 To .Lines.Length - 1
                    If chk = .Lines.Length Then
                        Exit For
                    End If
                    ' Each line's start is looked up again after the previous line was rewritten,
                    ' so a chord that changes length, such as G to Ab, does not shift later lines.
                    .SelectionStart = .GetFirstCharIndexFromLine(chk)
                    .SelectionLength = .Lines(chk).Length
                    Try
                        ' SelectionFont is Nothing for a line with mixed fonts, so the Italic
                        ' check throws and the catch applies the plain style.
                        If .SelectionFont.Italic Then
                            .SelectionFont = New Drawing.Font(ff, fsize, CurrentUser.fstyle Or FontStyle.Italic)
                        Else
                            .SelectionFont = New Drawing.Font(ff, fsize, CurrentUser.fstyle)
                        End If
                    Catch
                        .SelectionFont = New Drawing.Font(ff, fsize, CurrentUser.fstyle)
                    End Try
                    If IsChordLn(.Lines(chk), pLanguage) Then
                        .SelectionColor = CurrentUser.userRTFColour.ChordCol
                        Dim tempstr As String = .SelectedText
                        .SelectedText = TransposedChordLine(tempstr, curKey, pLanguage)

                    Else
                        .SelectionColor = CurrentUser.userRTFColour.Textcol
                    End If
                Next
                .SelectionStart = selstart
                .SelectionLength = 0
            End With

            rtbSong.Rtf = rtbTrans.Rtf

        Catch ex As Exception
            ShowMessageBox(ex.Message, "Error", "OK", "")
        End Try

    End Sub
    Private Sub TransposeSelection()
        Dim chk As Integer = 0
        If rtbSong.Text = strText Then rtbSong.Text = ""

        Dim fsize As Single = mySong.fSize
        Dim pBool As Boolean
        Dim selstart As Integer = rtbSong.SelectionStart
        rtbTrans.Rtf = rtbSong.Rtf
        ' Positions are measured before any edit, from rtbSong's selection.
        Dim selend As Integer = rtbSong.SelectionStart + rtbSong.SelectionLength
        Dim lstart As Integer = rtbTrans.GetLineFromCharIndex(selstart)
        Dim lend As Integer = rtbTrans.GetLineFromCharIndex(selend)
        Dim cstart As Integer = selstart - rtbTrans.GetFirstCharIndexFromLine(lstart)
        Dim cend As Integer = selend - rtbTrans.GetFirstCharIndexFromLine(lend)
        Try
            With rtbTrans

                For chk = 0 To .Lines.Length - 1
                    If chk = .Lines.Length Then
                        Exit For
                    End If
                    .GetFirstCharIndexFromLine(chk)
                    .SelectionStart = .GetFirstCharIndexFromLine(chk)
                    .SelectionLength = .Lines(chk).Length
                    Try
                        If .SelectionFont.Italic Then
                            .SelectionFont = New Drawing.Font(ff, fsize, CurrentUser.fstyle Or FontStyle.Italic)
                        Else
                            .SelectionFont = New Drawing.Font(ff, fsize, CurrentUser.fstyle)
                        End If
                    Catch
                        .SelectionFont = New Drawing.Font(ff, fsize, CurrentUser.fstyle)
                    End Try
                    ' Every line is reformatted and recoloured, but only chord lines in the
                    ' selected range are rewritten.
                    If IsChordLn(.Lines(chk), pLanguage) Then
                        .SelectionColor = CurrentUser.userRTFColour.ChordCol
                        Select Case chk
                            Case lstart
                                pBool = True
                                .SelectionStart = selstart
                                ' A selection within one line transposes exactly the selected
                                ' characters.
                                If lstart = lend Then
                                    .SelectionLength = selend - selstart
                                Else
                                    .SelectionLength = .Lines(chk).Length - cstart
                                End If
                            Case lend
                                pBool = True
                                .SelectionLength = cend
                            Case Is < lstart
                                pBool = False
                            Case Is > lend
                                pBool = False
                            Case Else
                                pBool = True
                        End Select
                        If pBool Then
                            Dim tempstr As String = .SelectedText
                            .SelectedText = TransposedChordLine(tempstr, curKey, pLanguage)
                        End If

                    Else
                        .SelectionColor = CurrentUser.userRTFColour.Textcol
                    End If
                Next
                .SelectionStart = selstart
                .SelectionLength = 0
            End With

            rtbSong.Rtf = rtbTrans.Rtf
            ' Resetting the transpose list to index 0 step means the selection edit does not
            ' change the song's key.
            chgKey.SelectedIndex = 6
            chgKey.SelectedItem = Me.curKey.CurrentKey

        Catch ex As Exception
            ShowMessageBox(ex.Message, "Error", "OK", "")
        End Try

    End Sub

    ''' <summary>
    ''' A user choice of key changes the key only, not the chords in the text, then rebuilds the
    ''' transpose list, chord builder and used chords through KeyChange.
    ''' </summary>
    Private Sub cbKeys_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbKeys.SelectedIndexChanged
        'change the key, and the lowest chord on the song also changes to the key
        If pFirst = False Then
            curKey.CurrentKey = cbKeys.SelectedItem.ToString
            curKey.setKeyCol(curKey.CurrentKey)
            curKey.Minor = mbminor
            curCapoKey.Minor = mbminor
            KeyChange()
            mbChanged = True
            Tag = "changed"
        End If

    End Sub
    ''' <summary>
    ''' Lists thirteen steps from +6 to -6, each labelled with the key it leads to, then selects 6 -
    ''' TransValue; with TransValue 2 index 4 ("+2") is selected.
    ''' </summary>
    Private Sub setChgKey()
        chgKey.Items.Clear()
        Try
            For intpos = 6 To -6 Step -1
                curKey.Transpose(curKey.CurrentKey, CShort(intpos))
                'show in brackets the chord it is transposed to
                If intpos > 0 Then
                    chgKey.Items.Add("+" & intpos.ToString & " (" & curKey.AllKeys.Item(curKey.TransKeyPos).ToString & ")")
                Else
                    chgKey.Items.Add(intpos.ToString & " (" & curKey.AllKeys.Item(curKey.TransKeyPos).ToString & ")")
                End If
            Next
            chgKey.SelectedIndex = 6 - curKey.TransValue
        Catch ex As Exception
            ShowMessageBox(ex.Message, "Error", "OK", "")
        End Try

    End Sub
    ''' <summary>
    ''' Resets the step first so the reselection in setChgKey is not treated as a new transposition.
    ''' </summary>
    Private Sub KeyChange()
        incVal = 0
        setChgKey()
        fillKeycbo()
        FillUsedChords()
    End Sub

    Private Sub chgUsedChords()
        'transposes the Used chords list
        Dim pBass, pRoot, pchord As String
        pBass = ""
        pRoot = ""
        If lbChords.Items.Count > 0 Then
            For intpos = 0 To lbChords.Items.Count - 1
                pchord = lbChords.Items(intpos).ToString
                If pchord.Length > 1 Then
                    Select Case pLanguage
                        Case 0
                            If Mid(pchord, 2, 1) = "b" Or Mid(pchord, 2, 1) = "#" Then
                                pBass = Mid(pchord, 3)
                                pchord = Mid(pchord, 1, 2)
                            Else
                                pBass = Mid(pchord, 2)
                                pchord = Mid(pchord, 1, 1)
                            End If
                        Case 1
                            If Mid(pchord, 2, 1) = "s" Then
                                pBass = Mid(pchord, 3)
                                pchord = Mid(pchord, 1, 2)
                            Else
                                If pchord.Length > 2 Then
                                    If Mid(pchord, 2, 2) = "es" Or Mid(pchord, 2, 2) = "is" Then
                                        pBass = Mid(pchord, 4)
                                        pchord = Mid(pchord, 1, 3)
                                    Else
                                        pBass = Mid(pchord, 2)
                                        pchord = Mid(pchord, 1, 1)
                                    End If
                                Else
                                    pBass = Mid(pchord, 2)
                                    pchord = Mid(pchord, 1, 1)
                                End If

                            End If
                        Case 2
                            If Mid(pchord, 3, 1) = "b" Or Mid(pchord, 3, 1) = "#" Then
                                pBass = Mid(pchord, 4)
                                pchord = Mid(pchord, 1, 3)
                            Else
                                If pchord.Length > 3 Then
                                    If Mid(pchord, 3, 1) = "b" Or Mid(pchord, 3, 1) = "#" Then
                                        pBass = Mid(pchord, 5)
                                        pchord = Mid(pchord, 1, 4)
                                    Else
                                        pBass = Mid(pchord, 3)
                                        pchord = Mid(pchord, 1, 2)
                                    End If
                                Else
                                    pBass = Mid(pchord, 3)
                                    pchord = Mid(pchord, 1, 2)
                                End If
                            End If
                    End Select
                Else
                    pBass = ""
                End If
                curKey.setTransposeChord(pchord, curKey.TransValue)
                pchord = curKey.TransposeChord
                lbChords.Items.Item(intpos) = pchord & pBass
            Next
        End If
        lbChords.ClearSelected()

    End Sub

    ''' <summary>
    ''' Rebuilds the list from the key's position in Chordstr, wrapping past 12 (position 8 plus 7
    ''' gives 3): offsets 0 and 7 add the chord and its 7th, 2 and 4 add m and m7, 5 adds the plain
    ''' chord, 9 adds m and m7 for major keys.
    ''' </summary>
    Private Sub FillUsedChords()
        'fills or redraws the used chords while transposing
        'Fill the listbox with the used chords in the keytostring switch
        'make listbox list unique values only
        '(as we don't know the starting key we can just add each time the key is changed)
        Dim rootchord As String = ""
        Dim pstart As Integer
        lbChords.Items.Clear()
        With curKey
            ' A minor key adds its own m and m7 first and counts the offsets from three positions
            ' higher, and the offset-9 chords, which would repeat the minor root, are skipped.
            If .Minor Then

                'add  min/min7
                pstart = 3
                If .CurKeyPos > 0 Then
                    rootchord = .Chordstr(CShort(.CurKeyPos))
                Else
                    ' For a key position of 0 or less the root is read from 12 plus the position,
                    ' so position 0 uses Chordstr(12).
                    rootchord = .Chordstr(CShort(12 + .CurKeyPos))
                End If
                AddChordtoList(rootchord + "m")
                AddChordtoList(rootchord + "m7")

            Else
                pstart = 0
            End If
        End With
        With curKey
            For intCnt = pstart To pstart + 9
                If intCnt + .CurKeyPos > 12 Then
                    rootchord = .Chordstr(CShort(intCnt + .CurKeyPos - 12))
                Else
                    rootchord = .Chordstr(CShort(intCnt + .CurKeyPos))
                End If
                Select Case intCnt - pstart
                    Case 5
                        AddChordtoList(rootchord)
                    Case 2, 4
                        AddChordtoList(rootchord + "m")
                        AddChordtoList(rootchord + "m7")
                    Case 0, 7
                        AddChordtoList(rootchord)
                        AddChordtoList(rootchord + "7")
                    Case 9
                        If curKey.Minor = False Then
                            AddChordtoList(rootchord + "m")
                            AddChordtoList(rootchord + "m7")
                        End If
                End Select

            Next
        End With
        lbChords.ClearSelected()
    End Sub
    ''' <summary>
    ''' Item 0 of the bass, addition and number combos is "(None)", which is why btnAddChord_Click
    ''' only reads indexes above 0; errors while filling are ignored.
    ''' </summary>
    Private Sub fillKeycbo()
        'fill the chord builder combo boxes

        Try
            cbChord.Items.Clear()
            cbBass.Items.Clear()
            cbAdd.Items.Clear()
            cbNum.Items.Clear()
            Dim allRoots As Collection = curKey.RootKeys
            Dim intctr As Integer
            cbBass.Items.Add("(" & LanguageStrings.getTagstring("None") & ")")
            For intctr = 1 To allRoots.Count
                cbChord.Items.Add(allRoots.Item(intctr).ToString)
                cbBass.Items.Add(allRoots.Item(intctr).ToString)
            Next
            allRoots = Nothing
            cbChord.SelectedItem = curKey.CurrentKey.ToString
            cbBass.SelectedIndex = 0

            Dim allAdds As Collection
            allAdds = subChords
            cbAdd.Items.Add("(" & LanguageStrings.getTagstring("None") & ")")
            For intctr = 1 To allAdds.Count
                cbAdd.Items.Add(allAdds.Item(intctr).ToString)
            Next
            allAdds = Nothing
            cbAdd.SelectedIndex = 0

            cbNum.Items.Add("(" & LanguageStrings.getTagstring("None") & ")")
            ' The number list is 2, 3, 4, 5, 6, 7, 9, 11 and 13, followed by "(6/9)".
            For intctr = 1 To 13
                If intctr = 1 Then
                Else
                    If intctr <> 8 And intctr <> 10 And intctr <> 12 Then
                        cbNum.Items.Add(intctr.ToString)
                    End If
                End If
            Next
            cbNum.Items.Add("(6/9)")
            cbNum.SelectedIndex = 0
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Ignored while the key lists are being filled and when the mode is already set; it rebuilds
    ''' the builder and used chords for the new mode but leaves the text and the change flag alone.
    ''' </summary>
    Public Sub chgChordsMinor(ByVal bValminor As Boolean)
        'change the chords to major or minor, List of chords is filled with the minor/major set of keys
        If pFirst = False Then
            If mbminor = bValminor Then
                Exit Sub
            Else
                mbminor = bValminor
            End If
            incVal = 0
            curKey.Minor = mbminor
            curCapoKey.Minor = mbminor
            If mbminor Then
                btnscolour(btnminor, True)
                btnscolour(btnmajor, False)
            Else
                btnscolour(btnmajor, True)
                btnscolour(btnminor, False)
            End If
            curKey.setKeyCol(curKey.CurrentKey)
            fillKeycbo()
            FillUsedChords()
        End If
    End Sub


    Private Sub tbFontUp_Click(sender As Object, e As EventArgs) Handles tbFontUp.Click
        FontUp()
    End Sub

    Private Sub tbFontDown_Click(sender As Object, e As EventArgs) Handles tbFontDown.Click
        FontDown()
    End Sub


    ''' <summary>
    ''' Edits the RTF \fs control words, which hold the size in half points: size 12 appears as
    ''' \fs24 and becomes \fs28 for 14. Only text at exactly the current size changes, and sizes of
    ''' 72 or more are refused.
    ''' </summary>
    Public Sub FontUp()
        Dim fsize As Single = mySong.fSize + 2
        If fsize < 72 Then
            rtbSong.Rtf = Replace(rtbSong.Rtf, "\fs" & (2 * mySong.fSize).ToString, "\fs" & (2 * fsize).ToString)
            mySong.fSize = fsize
        End If
    End Sub

    ''' <summary>
    ''' Same RTF rewrite as FontUp, going down by 2 and refusing sizes below 8.
    ''' </summary>
    Public Sub FontDown()
        Dim fsize As Single = mySong.fSize - 2
        If fsize >= 8 Then
            rtbSong.Rtf = Replace(rtbSong.Rtf, "\fs" & (2 * mySong.fSize).ToString, "\fs" & (2 * fsize).ToString)
            mySong.fSize = fsize
        End If

    End Sub

    Private Sub EnableUndoButtons(ByVal bVal As Boolean)
        'unavailable, unable to turn enabled property off
        cmUndo.Enabled = bVal
        tsbUndo.Enabled = bVal
    End Sub

    Private Sub cmUndo_Click(sender As Object, e As EventArgs) Handles cmUndo.Click
        If rtbSong.CanUndo = True Then rtbSong.Undo()
    End Sub
    Private Sub cmRedo_Click(sender As Object, e As EventArgs) Handles cmRedo.Click
        If rtbSong.CanRedo = True Then rtbSong.Redo()
    End Sub
    Private Sub cmSelAll_Click(sender As Object, e As EventArgs) Handles cmSelAll.Click
        Try
            rtbSong.SelectAll()
        Catch ex As Exception
            ShowMessageBox(LanguageStrings.getLangCopyPaste("Unable to select all."), LanguageStrings.getLangCopyPaste("Select all"), "OK", "")
        End Try
    End Sub
    Private Sub cmCopy_Click(sender As Object, e As EventArgs) Handles cmCopy.Click
        mCopy()
    End Sub
    Private Sub mCopy()
        'copies from the screen
        Try
            rtbSong.Copy()
        Catch ex As Exception
            ShowMessageBox(LanguageStrings.getLangCopyPaste("Unable to copy."), LanguageStrings.getLangCopyPaste("Copy"), "OK", "")
        End Try
    End Sub
    Private Sub cmCut_Click(sender As Object, e As EventArgs) Handles cmCut.Click
        mCut()
    End Sub
    Private Sub mCut()
        Try
            rtbSong.Cut()
        Catch ex As Exception
            ShowMessageBox(LanguageStrings.getLangCopyPaste("Unable to cut."), LanguageStrings.getLangCopyPaste("Cut"), "OK", "")
        End Try
    End Sub
    Private Sub cmPaste_Click(sender As Object, e As EventArgs) Handles cmPaste.Click
        mPaste()
    End Sub
    ''' <summary>
    ''' Prefers RTF over plain text and replaces literal tab characters with intSpace spaces before
    ''' inserting at the selection; any failure shows the paste message.
    ''' </summary>
    Public Sub PasteIntoRichTextBox(ByVal rtb As RichTextBox)
        'paste replaces tabs with tabvalue, converts to spaces
        Try

            Dim iData As IDataObject

            ' Retrieve the content of the Clipboard. 
            iData = Clipboard.GetDataObject()

            'get the data from the clipboard and paste it into the text box
            If iData.GetDataPresent(DataFormats.Rtf, False) Then
                rtb.SelectedRtf = Replace(iData.GetData(DataFormats.Rtf).ToString(), vbTab, Space(intSpace))
            ElseIf iData.GetDataPresent(DataFormats.Text, True) Then
                rtb.SelectedText = Replace(iData.GetData(DataFormats.Text, True).ToString(), vbTab, Space(intSpace))
            End If
        Catch ex As Exception
            ShowMessageBox(LanguageStrings.getLangCopyPaste("Unable to paste."), LanguageStrings.getLangCopyPaste("Paste"), "OK", "")
        End Try
    End Sub
    ''' <summary>
    ''' Parses the buffered text with a throwaway song in the current language and size, then
    ''' inserts its formatted RTF at the caret, replacing any selection; errors are ignored.
    ''' </summary>
    Private Sub getCopyText()
        'send the copied or pasted text to the parse
        If rtbSong.Text = strText Then rtbSong.Text = ""
        Try
            rtbCopy.Text = Replace(rtbCopy.Text, vbTab, Space(intSpace))

            Dim newsong As New Song
            newsong.sLanguage = pLanguage
            newsong.fSize = mySong.fSize
            ParseText(rtbCopy, newsong)
            rtbCopy.SelectionStart = 0
            rtbCopy.SelectionLength = rtbCopy.TextLength

            rtbSong.SelectedRtf = rtbCopy.SelectedRtf
        Catch
        End Try

    End Sub
    ''' <summary>
    ''' The clipboard goes into rtbCopy first, so it is parsed and coloured before it reaches the
    ''' song.
    ''' </summary>
    Private Sub mPaste()
        'pastes from the clipboard and converts to rtf and tabs
        Try
            rtbCopy.Clear()
            PasteIntoRichTextBox(rtbCopy)
            getCopyText()
        Catch ex As Exception
            ShowMessageBox(LanguageStrings.getLangCopyPaste("Unable to paste."), LanguageStrings.getLangCopyPaste("Paste"), "OK", "")
        End Try

    End Sub
    Private Sub cmFind_Click(sender As Object, e As EventArgs) Handles cmFind.Click
        mFind()
    End Sub
    Private Sub cmFindReplace_Click(sender As Object, e As EventArgs) Handles cmFindReplace.Click
        mReplace()
    End Sub

    ''' <summary>
    ''' Opens a non-modal find form that works against the form hosting this panel.
    ''' </summary>
    Private Sub mFind()
        Dim frm As frmFind
        frm = New frmFind
        frm.activeParent = Me.FindForm()
        frm.Show()
    End Sub
    Private Sub mReplace()
        Dim frm As frmReplace
        frm = New frmReplace
        frm.activeParent = Me.FindForm()
        frm.Show()
    End Sub
    Private Sub tsbUndo_Click(sender As Object, e As EventArgs) Handles tsbUndo.Click
        If rtbSong.CanUndo = True Then rtbSong.Undo()

    End Sub

    Private Sub tsbRedo_Click(sender As Object, e As EventArgs) Handles tsbRedo.Click
        If rtbSong.CanRedo = True Then rtbSong.Redo()
    End Sub

    Private Sub tsbFind_Click(sender As Object, e As EventArgs) Handles tsbFind.Click
        mFind()
    End Sub

    Private Sub tsbReplace_Click(sender As Object, e As EventArgs) Handles tsbReplace.Click
        mReplace()
    End Sub

    Private Sub tsbCopy_Click(sender As Object, e As EventArgs) Handles tsbCopy.Click
        mCopy()
    End Sub

    Private Sub tsbCut_Click(sender As Object, e As EventArgs) Handles tsbCut.Click
        mCut()
    End Sub

    Private Sub tsbPaste_Click(sender As Object, e As EventArgs) Handles tsbPaste.Click
        mPaste()
    End Sub

    Private Sub tsbChItalic_Click(sender As Object, e As EventArgs) Handles tsbChItalic.Click
        chitalics()
    End Sub
    ''' <summary>
    ''' Toggles italics on the selection at the song font size; a mixed selection, which has no
    ''' SelectionFont, becomes italic.
    ''' </summary>
    Private Sub chitalics()
        With rtbSong
            If .SelectionFont Is Nothing = False Then
                If .SelectionFont.Italic Then
                    .SelectionFont = New Drawing.Font(ff, mySong.fSize, CurrentUser.fstyle)
                Else
                    .SelectionFont = New Drawing.Font(ff, mySong.fSize, CurrentUser.fstyle Or FontStyle.Italic)
                End If
            Else
                .SelectionFont = New Drawing.Font(ff, mySong.fSize, CurrentUser.fstyle Or FontStyle.Italic)
            End If
        End With
    End Sub

    Private Sub csmItalics_Click(sender As Object, e As EventArgs) Handles csmItalics.Click
        chitalics()
    End Sub

    ''' <summary>
    ''' Only the item being checked sets intSpace; setTabSpace then unchecks the others while
    ''' mbsetTab blocks their handlers.
    ''' </summary>
    Private Sub tab3_CheckedChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles tab3.CheckedChanged
        If mbsetTab = False Then
            mbsetTab = True
            If tab3.Checked Then intSpace = 3
            setTabSpace()
            mbsetTab = False
        End If
    End Sub
    Private Sub tab5_CheckedChanged(sender As Object, e As EventArgs) Handles tab5.CheckedChanged
        If mbsetTab = False Then
            mbsetTab = True
            If tab5.Checked Then intSpace = 5
            setTabSpace()
            mbsetTab = False
        End If
    End Sub
    Private Sub tab8_CheckedChanged(sender As Object, e As EventArgs) Handles tab8.CheckedChanged
        If mbsetTab = False Then
            mbsetTab = True
            If tab8.Checked Then intSpace = 8
            setTabSpace()
            mbsetTab = False
        End If
    End Sub

    Private Sub tsbpdf_Click(sender As Object, e As EventArgs) Handles tsbpdf.Click

        openFile()
    End Sub

    ''' <summary>
    ''' PDF files go through the import dialog, RTF files load directly and text files are read
    ''' whole; each path ends in getCopyText, which inserts the parsed text at the caret.
    ''' </summary>
    Private Sub openFile()
        'opens a pdf, text or rich text format file
        Dim OpenFileDialog1 As New OpenFileDialog
        Dim FileName As String
        Dim extension As String
        Try
            With OpenFileDialog1
                .Filter = "Pdf files(*.pdf;*.txt;*.rtf)|*.pdf;*.txt;*.rtf"
                .FilterIndex = 1
                .AddExtension = True
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    FileName = .FileName
                    If FileName = "" Then Exit Sub
                    'check the file type
                    extension = My.Computer.FileSystem.GetFileInfo(OpenFileDialog1.FileName).Extension
                    extension = extension.ToLower
                Else
                    Exit Sub
                End If
            End With

            ' The extension is compared in lower case, so ".PDF" and ".pdf" are treated alike.
            Select Case extension
                Case ".pdf"
                    Dim songImport As ImportChordsPDF2
                    songImport = New ImportChordsPDF2(FileName, intSpace)
                    songImport.intLanguage = pLanguage
                    songImport.ShowDialog()
                    If songImport.DialogResult = DialogResult.OK Then
                        rtbCopy.Text = ""
                        rtbCopy.SelectedText = songImport.rtbText.Text
                        getCopyText()
                    End If
                    songImport.Dispose()

                Case ".rtf"
                    rtbCopy.LoadFile(FileName, RichTextBoxStreamType.RichText)
                    getCopyText()
                Case ".txt"
                    Dim objReader As System.IO.StreamReader
                    ' This local variable hides the placeholder field of the same name inside the
                    ' .txt branch, and an empty file inserts nothing.
                    Dim strText As String
                    objReader = System.IO.File.OpenText(FileName)
                    strText = objReader.ReadToEnd()
                    objReader.Close()
                    If strText <> "" Then
                        rtbCopy.Text = strText
                        getCopyText()
                    End If
            End Select
        Catch ex As Exception
            ShowMessageBox(ex.Message, "Error", "OK", "")
        End Try
    End Sub

    Private Sub btnBar_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnBar.Click
        InsertChar("|")
    End Sub

    Private Sub btnColon_Click(sender As Object, e As EventArgs) Handles btnColon.Click
        InsertChar(":")
    End Sub

    Private Sub btnBracket_Click(sender As Object, e As EventArgs) Handles btnBracket.Click
        InsertChar("()")
    End Sub
    ''' <summary>
    ''' Works like InsertChord for separator characters: a chord line is created or padded above the
    ''' caret, a caret inside a chord moves to its end, and the character goes in the chord colour.
    ''' </summary>
    Private Sub InsertChar(ByVal strchar As String)
        'inserts | ( ) : / as characters but ignored, and checks not part of a chord(a chordline is created if none exists)
        'if part of a chord it is added at the end of the chord
        Dim intline2 As Integer
        Dim intline As Integer
        Dim strsp As String
        Dim stradd As String
        Dim intcurrline As Integer
        Dim firstcharline As Integer
        Dim curpos As Integer
        Dim firstcharcurline As Integer
        If rtbSong.Text = strText Then rtbSong.Text = ""
        Dim intscroll As Integer = MoveDisplay.FirstVisibleLine(rtbSong)

        rtbTrans.Rtf = rtbSong.Rtf
        rtbTrans.SelectionStart = rtbSong.SelectionStart
        With rtbTrans

            intcurrline = .GetLineFromCharIndex(.SelectionStart)
            firstcharcurline = .GetFirstCharIndexOfCurrentLine
            curpos = .SelectionStart
            Dim intpos2 As Integer = curpos - firstcharcurline
            If .Text = "" Then
                'add one carriage return so the .lines return one element
                .SelectedText = vbCrLf
                .SelectionStart = 0
            End If
            If Trim(.Lines(intcurrline)) <> "" Then
                If Not IsChordLn(.Lines(intcurrline), pLanguage) Then
                    If intcurrline = 0 Then
                        CreateChordLine(intcurrline, intpos2)
                        intcurrline += 1
                    Else
                        If Not IsChordLn(.Lines(intcurrline - 1), pLanguage) Then
                            CreateChordLine(intcurrline, intpos2)
                            intcurrline += 1
                        End If
                    End If
                    firstcharcurline = .GetFirstCharIndexFromLine(intcurrline)
                    curpos = firstcharcurline + intpos2
                    If intcurrline > 0 Then
                        intline = intcurrline - 1
                        firstcharline = .GetFirstCharIndexFromLine(intline)
                        .SelectionStart = firstcharline + intpos2
                        If .SelectionStart >= firstcharcurline Then
                            .SelectionStart = firstcharcurline + (firstcharcurline - firstcharline - 1)
                            .SelectionLength = curpos - .SelectionStart
                            ' Here tabs in the measured lyric span count as intSpace spaces.
                            strsp = Replace(.SelectedText, vbTab, Space(intSpace))
                            strsp = Space(strsp.Length)
                            .SelectionStart = firstcharcurline - 1
                            .SelectionLength = 0
                            .SelectedText = strsp
                            curpos = curpos + strsp.Length
                        End If
                    End If
                End If
                .SelectionLength = 0
                'add a space before the chord so it doesn't overlap with the preceding chord?
                If .SelectionStart > .GetFirstCharIndexOfCurrentLine Then
                    stradd = Mid(.Text, .SelectionStart, 1)
                    ' The walk only starts when the character before the caret is not a space,
                    ' bar, colon, bracket, slash or tab; reaching a line break or the end of the
                    ' text adds a space first.
                    If InStr(" |:()/" & vbTab, stradd) <= 0 Then
                        stradd = Mid(.Text, .SelectionStart, 1)
                        Do
                            If InStr(" |:()/" & vbTab, stradd) > 0 Then
                                Exit Do
                            End If
                            If InStr(vbCrLf & vbCrLf, stradd) > 0 Then
                                .SelectedText = " "
                                Exit Do
                            End If
                            If .TextLength > .SelectionStart Then
                                .SelectionStart += 1
                            Else
                                .SelectedText = " "
                                Exit Do
                            End If
                            stradd = Mid(.Text, .SelectionStart, 1)
                        Loop
                    End If
                End If
            End If

            .SelectionFont = New Drawing.Font(ff, mySong.fSize, CurrentUser.fstyle)
            .SelectionColor = CurrentUser.userRTFColour.ChordCol
            .SelectedText = strchar
            ' For "()" the caret goes back one place so it ends between the brackets.
            If strchar.Length > 1 Then
                .SelectionStart -= 1

            End If
            intline2 = .GetLineFromCharIndex(.SelectionStart)
        End With
        rtbSong.Rtf = rtbTrans.Rtf

        rtbSong.SelectionStart = rtbTrans.SelectionStart
        rtbSong.Focus()
        If intline2 >= intscroll Then
            'needed to do this otherwise the scroll holdup after addchars in the middle
            Dim intscroll2 As Integer = MoveDisplay.FirstVisibleLine(rtbSong)
            Try
                MoveDisplay.ScrollTo(rtbSong, intscroll - intscroll2)

            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub btnParse_Click(sender As Object, e As EventArgs) Handles tsbParse.Click
        doParse()
    End Sub

    ''' <summary>
    ''' Parses a copy of the text in the current language and size, writes it back and restores the
    ''' caret by character index.
    ''' </summary>
    Public Sub doParse()
        'parse the selected text
        If rtbSong.Text = strText Then rtbSong.Text = ""

        Dim intselpos As Integer = rtbSong.SelectionStart
        Dim tempSg As New Song
        rtbTrans.Rtf = rtbSong.Rtf
        tempSg.sLanguage = pLanguage
        tempSg.fSize = mySong.fSize

        ParseText(rtbTrans, tempSg)
        rtbSong.Rtf = rtbTrans.Rtf
        rtbSong.SelectionStart = intselpos
    End Sub

    Private Sub rtbSong_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles rtbSong.DragDrop
        If e.Data.GetDataPresent(DataFormats.Text) Then e.Effect = DragDropEffects.Copy Else e.Effect = DragDropEffects.None
    End Sub

    ''' <summary>
    ''' Focusing the editor removes the prompt so the user types into an empty box.
    ''' </summary>
    Private Sub rtbSong_Enter(sender As Object, e As EventArgs) Handles rtbSong.Enter
        If rtbSong.Text = strText Then rtbSong.Text = ""
    End Sub

    Private Sub rtbSong_KeyDown(sender As Object, e As KeyEventArgs) Handles rtbSong.KeyDown
        ' Handle the TAB key.
        If e.KeyCode = Keys.Tab Then
            pTab = True
        Else
            pTab = False
        End If
    End Sub

    ''' <summary>
    ''' Every typed character takes the song font size, keeping italics when present, and the text
    ''' colour, so typing next to a chord does not inherit the chord colour.
    ''' </summary>
    Private Sub rtbSong_KeyPress(sender As Object, e As KeyPressEventArgs) Handles rtbSong.KeyPress
        Try
            If rtbSong.SelectionFont Is Nothing Then
                rtbSong.SelectionFont = New Drawing.Font(ff, mySong.fSize, CurrentUser.fstyle)
            Else
                If rtbSong.SelectionFont.Italic = False Then
                    rtbSong.SelectionFont = New Drawing.Font(ff, mySong.fSize, CurrentUser.fstyle)
                Else
                    rtbSong.SelectionFont = New Drawing.Font(ff, mySong.fSize, CurrentUser.fstyle Or FontStyle.Italic)
                End If
            End If
        Catch
        End Try
        rtbSong.SelectionColor = CurrentUser.userRTFColour.Textcol
        ' A Tab flagged by KeyDown is replaced by intSpace spaces and marked handled, so no tab
        ' character is typed.
        If pTab Then
            rtbSong.SelectedText = Space(intSpace)
            e.Handled = True
            pTab = False
        End If
    End Sub

    ''' <summary>
    ''' Choosing a new root clears the addition, number and bass choices.
    ''' </summary>
    Private Sub cbChord_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbChord.SelectedIndexChanged
        'reset the other builder combo boxes
        If cbAdd.Items.Count > 0 Then cbAdd.SelectedIndex = 0
        If cbNum.Items.Count > 0 Then cbNum.SelectedIndex = 0
        If cbBass.Items.Count > 0 Then cbBass.SelectedIndex = 0
    End Sub

    Private Sub btnSlash_Click(sender As Object, e As EventArgs) Handles btnSlash.Click
        InsertChar("/")
    End Sub

    ''' <summary>
    ''' Chooses the marker layout from the caret: an empty line gets the bare marker (0), an empty
    ''' document or the start of a line gets marker plus line break (1), mid-line gets line breaks
    ''' on both sides (2), and the end of a line gets a leading line break (3).
    ''' </summary>
    Private Sub Insert_page_break()
        Dim add_page_break As Integer = 0
        With rtbSong
            If .Text = "" Then
                add_page_break = 1
            Else
                ' A caret after the line start adds 1; a caret before the line end adds 1 more,
                ' otherwise 2, so a caret at the end of a non-empty line gives 3.
                If .Lines(.GetLineFromCharIndex(.SelectionStart)).ToString <> "" Then
                    If .GetFirstCharIndexOfCurrentLine < .SelectionStart Then add_page_break += 1
                    If .SelectionStart < .Lines(.GetLineFromCharIndex(.SelectionStart)).Length + .GetFirstCharIndexOfCurrentLine Then
                        add_page_break += 1
                    Else
                        add_page_break += 2
                    End If
                End If
            End If
            Dim breakStart As Integer = .SelectionStart
            Select Case add_page_break
                Case 0
                    rtbSong.SelectedText = "<page break>"
                Case 1
                    rtbSong.SelectedText = "<page break>" & vbCrLf
                Case 2
                    rtbSong.SelectedText = vbCrLf & "<page break>" & vbCrLf
                Case 3
                    rtbSong.SelectedText = vbCrLf & "<page break>"
            End Select
            ' The marker is coloured once it is in: on Mono a colour set at the bare caret of the
            ' focused box, followed by a line break, ends in an exception.
            .Select(breakStart, .SelectionStart - breakStart)
            ' The marker and its line breaks take the text colour, and the caret moves to just
            ' after them.
            .SelectionColor = CurrentUser.userRTFColour.Textcol
            .Select(.SelectionStart + .SelectionLength, 0)
            .Focus()
        End With
    End Sub

    Private Sub btnPage_Click(sender As Object, e As EventArgs) Handles btnPage.Click
        cmsPages.Show(btnPage, New Point(0, 0))
    End Sub

    Private Sub InsertPageBreakToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertPageBreakToolStripMenuItem.Click
        Insert_page_break()
    End Sub
    Private Sub tsmPageBreak1_Click(sender As Object, e As EventArgs) Handles tsmPageBreak1.Click
        Insert_page_break()
    End Sub

    ''' <summary>
    ''' Replaces each run of blank lines between text lines with one "&lt;page break&gt;" line,
    ''' drops leading and trailing blank lines, keeps the caret near its old text and reparses.
    ''' Example: "A", "", "", "B" becomes "A", "&lt;page break&gt;", "B".
    ''' </summary>
    Private Sub tsmPageBreakAll_Click(sender As Object, e As EventArgs) Handles tsmPageBreakAll.Click
        Dim currbreak As Integer = 0
        currbreak = rtbSong.SelectionStart
        Dim strNew As String = ""
        Dim currline As String = ""
        Dim intLine As Integer
        With rtbSong
            ' Sheets with fewer than three lines, or only blanks, are left unchanged.
            If Trim(.Text) <> "" And .Lines.Count > 2 Then
                Dim lastline As String = ""
                intLine = .Lines.Count
                ' Counts lines up to the last non-blank one, so trailing blank lines are dropped.
                For inta As Integer = .Lines.Count - 1 To 0 Step -1
                    If Trim(.Lines(inta)) <> "" Then
                        Exit For
                    Else
                        intLine -= 1
                    End If
                Next
                For inta As Integer = 0 To intLine - 1
                    currline = RTrim(.Lines(inta))
                    ' A blank line after text becomes a marker; further blanks, blanks after an
                    ' existing marker and blanks before any text are dropped.
                    If Trim(currline) = "" Then
                        'blank line
                        If lastline <> "<page break>" And lastline <> "" Then
                            strNew &= vbCrLf & "<page break>"
                            lastline = "<page break>"
                            ' A marker added before the caret shifts it by the difference between
                            ' the marker length and the replaced line's length.
                            If currbreak > .GetFirstCharIndexFromLine(inta) Then
                                currbreak = currbreak + lastline.Length - .Lines(inta).Length
                            End If
                        Else
                            'need to check the currbreak position before we 'remove' the line
                            If currbreak > .GetFirstCharIndexFromLine(inta) Then
                                ' A dropped blank line before the caret shifts it left by that
                                ' line's length plus its line break.
                                currbreak = currbreak - .Lines(inta).Length - 1
                            End If
                        End If
                    Else
                        If strNew = "" Then
                            strNew = currline
                        Else
                            strNew = strNew & vbCrLf & currline
                        End If
                        lastline = currline
                    End If
                Next
                rtbSong.Text = strNew
                ' The caret is capped at the end of the new text.
                If currbreak > strNew.Length Then
                    currbreak = strNew.Length
                End If
                .SelectionStart = currbreak
                ParseText(rtbSong, mySong)


            End If
        End With
        rtbSong.Focus()
    End Sub

    ''' <summary>
    ''' Turns each line that is exactly "&lt;page break&gt;" into an empty line, so "A", "&lt;page
    ''' break&gt;", "B" becomes "A", "", "B", then reparses.
    ''' </summary>
    Private Sub tsmPageBreakDelete_Click(sender As Object, e As EventArgs) Handles tsmPageBreakDelete.Click
        Dim strNew As String = ""
        For intloop As Integer = 0 To rtbSong.Lines.Count - 1
            If rtbSong.Lines(intloop) <> "<page break>" Then
                If strNew = "" Then
                    strNew = rtbSong.Lines(intloop)
                Else
                    strNew = strNew & vbCrLf & rtbSong.Lines(intloop)
                End If
            Else
                strNew = strNew & vbCrLf
            End If
        Next
        rtbSong.Text = strNew
        ParseText(rtbSong, mySong)

    End Sub

    Private Sub btnFlat_Click(sender As Object, e As EventArgs) Handles btnFlat.Click
        'set all the keys and used chords to flat (the song chords if option selected)
        If mySong Is Nothing = False Then
            ' Ignored until LoadSettings has finished.
            If mbfirst Then ToggleList(True)
        End If
    End Sub

    Private Sub btnSharp_Click(sender As Object, e As EventArgs) Handles btnSharp.Click
        'set all the keys and used chords to sharp (the song chords if option selected)
        If mySong Is Nothing = False Then
            If mbfirst Then ToggleList(False)
        End If
    End Sub

    ''' <summary>
    ''' Compares against the song's DisplayText, not SongFile; only Tag is set here, while
    ''' hasChanges compares the plain text separately.
    ''' </summary>
    Private Sub rtbSong_TextChanged(sender As Object, e As EventArgs) Handles rtbSong.TextChanged
        If mbfirst Then
            If rtbSong.Rtf <> mySong.DisplayText Then
                Tag = "changed"
            End If
        End If

    End Sub

    Public Sub changeIndex() Implements iSongEditorPanel.changeIndex

        ' do nothing here, cannot use the songs index
    End Sub

    ''' <summary>
    ''' Fills parameters that must already exist on the command; the font size is fixed at 12, the
    ''' capo key is the song key and capo display is off, and pps is bounded by the page count as in
    ''' Save.
    ''' </summary>
    Public Sub setAddParams(cmd As VistaDBCommand) Implements iSongEditorPanel.setAddParams
        'save attribs for adding a new song edit chords - not editing a current one
        Dim newsong As Song
        newsong = New Song
        newsong.sLanguage = pLanguage
        newsong.fSize = mySong.fSize
        newsong.SongFile = rtbSong.Rtf
        newsong.getPages()
        If pps = 0 Then pps = 1
        If newsong.Pages = 0 Then
            pps = 1
        ElseIf pps > newsong.Pages Then
            pps = newsong.Pages
        End If

        doParse() 'will reformat and get the chord positions back into the text
        With cmd
            .Parameters("@FSize").Value = 12
            .Parameters("@SongFile").Value = rtbSong.Rtf
            .Parameters("@SongKey").Value = getEnglishChord(curKey.CurrentKey)
            .Parameters("@keyFlat").Value = curKey.keyFlat
            .Parameters("@CapoKey").Value = getEnglishChord(curKey.CurrentKey)
            .Parameters("@ChordSheet").Value = rtbSong.Text
            .Parameters("@ppsChords").Value = pps
            .Parameters("@DisplayCapo").Value = 0
        End With

    End Sub

    Private Sub tsbHelp_Click(sender As Object, e As EventArgs) Handles tsbHelp.Click
        Try
            ' The relative path is resolved against the current working directory and opened with
            ' the program registered for PDF files.
            Diagnostics.Process.Start("Resources\ChordSheetEditorAF.pdf")
        Catch ex As Exception
            ShowMessageBox(ex.Message, "Cannot open help file, make sure you have Adobe reader or similar on your computer", "OK", "")
        End Try

    End Sub

    ''' <summary>
    ''' Example: a line "G   " becomes "G".
    ''' </summary>
    Private Sub trimLines()
        'trim all the lines right
        Dim strnew As String = ""
        With rtbSong
            ' The lines are joined with vbLf. Setting Text drops formatting, so doParse recolours;
            ' it runs only when there is at least one line.
            For i As Integer = 0 To .Lines.Length - 1
                If i = 0 Then
                    strnew = RTrim(.Lines(i))
                Else
                    strnew = strnew & vbLf + RTrim(.Lines(i))
                End If
            Next
            .Text = strnew
            If .Lines.Length > 0 Then doParse()
        End With
    End Sub

    Private Sub btnBuild_Click(sender As Object, e As EventArgs) Handles btnBuild.Click
        'popup the chord construction form
        With popupChords
            ' Centres the popup when it fits, using half the spare space: an 800-wide panel and a
            ' 300-wide popup give x = 250; otherwise it opens at 10, 10.
            If .Width < Me.Width And .Height < Me.Height Then
                .ShowPopup(New Point((Me.Width - .Width) / 2, (Me.Height - .Height) / 2))
            Else
                .ShowPopup(New Point(10, 10))
            End If
        End With
    End Sub

    Private Sub btnchar_Click(sender As Object, e As EventArgs) Handles btnChar.Click
        'popup the characters for insertion
        With popupChars
            If .Width < Me.Width And .Height < Me.Height Then
                .ShowPopup(New Point((Me.Width - .Width) / 2, (Me.Height - .Height) / 2))
            Else
                .ShowPopup(New Point(10, 10))
            End If
        End With
    End Sub

    Private Sub btnCloseChord_Click(sender As Object, e As EventArgs)
        'hide the chord construction form
        popupChords.HidePopup()
    End Sub

    Private Sub btnCloseInsertChar_Click(sender As Object, e As EventArgs) Handles btnCloseInsertChar.Click
        'hide the characters for insertion
        popupChars.HidePopup()
    End Sub

    Private Sub btncharhelp_Click(sender As Object, e As EventArgs) Handles btncharhelp.Click
        ShowMessageBox("Valid characters in a chord line are:" & vbCrLf & _
                    "  |   :   /   ()   *   - " & vbCrLf & _
                    "These characters will be ignored when 'parsing' the text for a valid chord line", "Valid chord line characters", "OK", "")
    End Sub

    Private Sub tsbPreview_Click(sender As Object, e As EventArgs) Handles tsbPreview.Click
        If IsValid() = False Then
            If errormessage = "checklines" Then 'VALUE NOT TO be displayed, key word for action
                showWarning()
            Else
                ShowMessageBox(LanguageStrings.getLangMessage("There is nothing to display, you must insert text/chords first"), LanguageStrings.getLangMessage("No chords"), "OK", "")
            End If
        Else
            With My.Forms.EditorFullScreen
                .lblFocus.BackColor = CurrentUser.userRTFColour.BackColour
                .BackColor = CurrentUser.userRTFColour.BackColour
                .mySong = New Song
                .mySong.Eurokey = 0
                .mySong.sLanguage = 0
                .mySong.SongID = 0
                .mySong.CurrentTitle = mySong.CurrentTitle
                .mySong.Author = mySong.Author
                .mySong.CopyInfo = mySong.CopyInfo
                .mySong.curDisplay = 0

                getFullscreenChords()
                .mySong.ppsChords = 1

                .WindowState = FormWindowState.Maximized
                .TopMost = True
                .Show()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Must run after the full-screen form's mySong is set; getPages counts pages from the RTF
    ''' copied here.
    ''' </summary>
    Private Sub getFullscreenChords()
        'get the chords for display on preview - needs to be the same as the editor
        With My.Forms.EditorFullScreen
            .BackColor = CurrentUser.userRTFColour.BackColour
            .mySong.DisplayText = rtbSong.Rtf
            .mySong.SongFile = rtbSong.Rtf
            .mySong.DisplayCapoChords = mbDisplayCapo
            .mySong.getPages()
        End With

    End Sub

    Private Sub showWarning()
        'ask for action if number of lines exceeded, and there are no page breaks
        If rtbSong.Lines.Length > CurrentUser.maxLines And InStr(rtbSong.Text, "<page break>") <= 0 Then
            ShowMessageBox(LanguageStrings.getLangMessage("You have entered ") & rtbSong.Lines.Length & LanguageStrings.getLangMessage(" lines but no page breaks, so your text may appear small on the screen.") & vbCrLf & LanguageStrings.getLangMessage("Use Page breaks to improve the appearance of your chord sheet.") & vbCrLf & "Also remember that lines are not wrapped, so if you have a very long line it will fit to the screen and may make all your text look small.", "Warning", "OK", "")
        End If
    End Sub

    Private Sub btnTip_Click(sender As Object, e As EventArgs) Handles btnTip.Click
        callhelp.specialhelp("", My.Resources.chordeditor, "Watch a video on this feature", "https://help.example/articles/chord-sheet-editor", True)
    End Sub

    ''' <summary>
    ''' Refuses to split at the start or end of the text, at the start or end of a line, on a blank
    ''' or page-break line, or where the caret is not next to a space. For "Hello world", column 5
    ''' or 6 is allowed but column 2 is refused.
    ''' </summary>
    Private Sub SplitLineChords()
        'to be called only if no chord positions saved - to allow the line to be split.
        Dim strAll As String
        If rtbSong.SelectionStart < 1 Then Exit Sub
        If rtbSong.SelectionStart = rtbSong.TextLength Then Exit Sub
        rtbSong.SelectionLength = 0
        Dim curPos As Integer = rtbSong.SelectionStart
        Dim lstart As Integer = rtbSong.GetLineFromCharIndex(curPos)
        Dim cstart As Integer = curPos - rtbSong.GetFirstCharIndexFromLine(lstart)
        If cstart = 0 Then Exit Sub

        If rtbSong.Lines(lstart).Length = cstart Then Exit Sub
        If Trim(rtbSong.Lines(lstart)).Length = 0 Then Exit Sub
        If Trim(rtbSong.Lines(lstart)).ToLower = "<page break>" Then Exit Sub
        strAll = rtbSong.Text
        If strAll.Substring(curPos, 1) <> " " And strAll.Substring(curPos - 1, 1) <> " " Then
            ShowMessageBox("Cannot split within chord or word", "Cannot split", "OK", "")
            Exit Sub
        End If
        strAll = Nothing
        ' When SplitEditorLines returns false, a plain line break is typed at the caret instead.
        If SplitEditorLines(rtbSong, lstart, curPos, mySong.fSize, pLanguage) = False Then
            rtbSong.SelectedText = vbCrLf
        End If
        rtbSong.Focus()
    End Sub
    Private Sub btnSplit_Click(sender As Object, e As EventArgs) Handles btnSplit.Click
        SplitLineChords()
    End Sub

#End Region
End Class
