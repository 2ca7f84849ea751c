''' <summary>
''' A preferences panel where the user picks the song font from a combo box and the chord colour
''' from a colour picker, with two rich-text boxes previewing the result. LoadSettings reads the
''' user's font index and style, sets up the previews from the user's colours, then fills the combo
''' while mbfirst is True. Later font choices and colour picks write straight to CurrentUser and
''' re-format the previews. Save stores the font index and style again and raises gChgFont when
''' either differs. chgColour is the working colour set, copied from the user's and assigned back on
''' each pick.
''' </summary>
Public Class pnlColorSettings
    Implements iUserControlPrefPanel


    ''' <summary>
    ''' chordSong and textSong take each preview's RTF in SongFile after font changes and in
    ''' setChgColour.
    ''' </summary>
    Private chordSong As Song = New Song()
    Private textSong As Song = New Song()
    Private chordPrintSong As Song = New Song()
    Private textPrintSong As Song = New Song()

    Private intFF As Integer
    Private pFF As FontFamily
    ''' <summary>
    ''' True only while LoadSettings fills the combo, so setting SelectedIndex there does not save
    ''' the font.
    ''' </summary>
    Private mbfirst As Boolean

    Private fstyle As FontStyle
    Private p_currentimage As Integer
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' Reading Handle makes the previews' windows now, as Windows does on their first formatting:
        ' Mono sets a box's whole text in its font when its window is made later, losing the preview.
        Dim previewWindows = {rtfChord.Handle, rtfText.Handle}
    End Sub
    '------------------------------------------------------------------------------------------
    'SET USERS FONT'--------------------------------------------------------------------------

    Private Sub cbFont_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbFont.SelectedIndexChanged

        If cbFont.SelectedIndex >= 0 Then
            intFF = cbFont.SelectedIndex
            pFF = frmHome.fontFamilyAt(intFF)
            ' Skipped during loading, because that selection only shows the stored font and there
            ' is nothing new to save.
            If mbfirst = False Then
                gChgFont = True
                CurrentUser.fstyle = fstyle
                CurrentUser.FontIndex = intFF
                CurrentUser.saveFontFamily()
                ff = frmHome.fontFamilyAt(intFF)
                changetextstyle()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Re-fonts both previews first, so the RTF copied into the songs carries the new font.
    ''' </summary>
    Private Sub changetextstyle()

        ParseChordText(rtfChord)
        ParseChordText(rtfText)
        chordSong.SongFile = rtfChord.Rtf
        textSong.SongFile = rtfText.Rtf

    End Sub

    Private Sub fillFontcbo()

        Dim ipos As Integer

        If cbFont.Items.Count = 0 Then
            ' Items are added only once, in fontFamilyAt order, so a combo index equals the font
            ' index the user settings store.
            For ipos = 0 To (pfc.Families.Length - 1)
                cbFont.Items.Add(frmHome.fontFamilyAt(ipos).Name)
            Next
        End If

        ' Items were added through fontFamilyAt, so this index is the one it takes. It must be below
        ' the item count.
        cbFont.SelectedIndex = CurrentUser.FontIndex
    End Sub

    Private Sub setChgColour()
        chordSong.SongFile = rtfChord.Rtf
        ' 48 is the same size ParseChordText gives the preview font.
        chordSong.fSize = 48
        ParseText(rtfChord, chordSong)
        textSong.SongFile = rtfText.Rtf
        textSong.fSize = 48
        ParseText(rtfText, textSong)
        ' A fresh object, filled field by field from the user's colours, so colour picks edit this
        ' set before it is assigned back to CurrentUser.
        chgColour = New rtfColour
        Dim r As rtfColour
        r = CurrentUser.userRTFColour
        rtfText.BackColor = r.BackColour
        rtfChord.BackColor = r.BackColour

        chgColour.ChordR = r.ChordR
        chgColour.ChordG = r.ChordG
        chgColour.ChordB = r.ChordB
        chgColour.ChordCol = r.ChordCol
        chgColour.ChordColour = r.ChordColour

        chgColour.TextR = r.TextR
        chgColour.TextG = r.TextG
        chgColour.TextB = r.TextB
        chgColour.Textcol = r.Textcol
        chgColour.textColour = r.textColour
        chgColour.BackColour = r.BackColour
        cpbChordcolour.ForeColor = r.ChordCol
        r = Nothing
    End Sub


    Private Sub ParseChordText(ByVal rtbctl As RichTextBoxPrintCtrl)
        'on change font undo the bold of the chord text
        With rtbctl
            .SelectionStart = 0
            .SelectionLength = .Text.Length
            If .SelectionLength = 0 Then .SelectionLength = 1
            rtbctl.SelectionFont = New Font(pFF, 48, fstyle)
            ' The control's name picks the colour: rtfChord gets the chord colour, any other box
            ' gets the text colour.
            If rtbctl.Name = "rtfChord" Then
                rtbctl.SelectionColor = CurrentUser.userRTFColour.ChordCol
            Else
                rtbctl.SelectionColor = CurrentUser.userRTFColour.Textcol
            End If
            .SelectionStart = 0
            .SelectionLength = 0
        End With
    End Sub
    Private Sub cpbChordcolour_ColorSelected(sender As Object, e As EventArgs) Handles cpbChordcolour.ColorSelected

        Dim pColor As Color
        pColor = cpbChordcolour.SelectedColor
        cpbChordcolour.ForeColor = cpbChordcolour.SelectedColor

        chgColour.ChordR = pColor.R
        chgColour.ChordG = pColor.G
        chgColour.ChordB = pColor.B

        chgColour.ChordCol = cpbChordcolour.SelectedColor

        ' An RTF colour-table entry, e.g. RGB(255,0,128) gives "\red255\green0\blue128".
        chgColour.ChordColour = "\red" & pColor.R.ToString & "\green" & pColor.G.ToString & "\blue" & pColor.B.ToString
        CurrentUser.userRTFColour = chgColour
        With CurrentUser

            ' The empty first entry is the RTF default colour, so in DefaultColour_1 \cf1 is the
            ' chord colour and \cf2 the text colour; DefaultColour_2 swaps them.
            .DefaultColour_1 = "{\colortbl ;" & .userRTFColour.ChordColour & ";" & .userRTFColour.textColour & ";}"
            .DefaultColour_2 = "{\colortbl ;" & .userRTFColour.textColour & ";" & .userRTFColour.ChordColour & ";}"
            .setUserSettings()
        End With
        ' Only the chord preview is re-formatted, since only the chord colour changed.
        ParseChordText(rtfChord)
        pColor = Nothing
    End Sub
    Public Function hasChanges() As Boolean Implements iUserControlPrefPanel.hasChanges
        ' Always True, so the caller always treats this panel as changed and valid.
        Return True
    End Function

    Public Function IsValid() As Boolean Implements iUserControlPrefPanel.IsValid
        Return True
    End Function

    Public Sub LoadSettings() Implements iUserControlPrefPanel.LoadSettings

        settablelayout(TableLayoutPanel1, 1)
        settablelayout(TableLayoutPanel2, 1)

        intFF = CurrentUser.FontIndex
        fstyle = CurrentUser.fstyle

        pFF = frmHome.fontFamilyAt(intFF)

        setChgColour()

        ' Set around fillFontcbo because setting SelectedIndex there fires
        ' cbFont_SelectedIndexChanged.
        mbfirst = True

        fillFontcbo()

        mbfirst = False
    End Sub

    ''' <summary>
    ''' Resets the layout and previews from the user's colours without touching the font combo.
    ''' </summary>
    Public Sub setInitColours()
        settablelayout(TableLayoutPanel1, 1)
        settablelayout(TableLayoutPanel2, 1)

        setChgColour()
    End Sub
    Public Sub Save() Implements iUserControlPrefPanel.Save
        ' gChgFont goes True when the stored index or style differs from the panel's.
        If CurrentUser.FontIndex <> intFF Then
            gChgFont = True

        End If
        If CurrentUser.fstyle <> fstyle Then
            gChgFont = True
            CurrentUser.fstyle = fstyle
        End If

        CurrentUser.FontIndex = intFF
        CurrentUser.saveFontFamily()
        ff = frmHome.fontFamilyAt(intFF)

    End Sub

    'END USER FONT SECTION'-----------------------------------------
    '-------------------------------------------------------------
    Private Sub pnlColorSettings_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        With cpbChordcolour
            .ColorGroups = Syncfusion.Windows.Forms.ColorUIGroups.UserColors
            .ColorUI.UserColorsStretchOnResize = True
            ' The colour picker takes 7/10 of the panel each way, e.g. 400×300 gives 280×210.
            .ColorUISize = New Size(CInt(Me.Width * 7 / 10), CInt(Me.Height * 7 / 10))
            .ColorUI.UserTabName = "Chord colour"
        End With

    End Sub
End Class
