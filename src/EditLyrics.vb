' A song-editor panel that edits one song's lyrics in a rich text box and stores them both as RTF
' and as plain text. LoadSettings fills the box from the song and takes a snapshot of its text,
' then turns on change tracking. After that, TextChanged marks the panel as changed and sets Tag,
' which raises Ontagchanged. Save writes the lyrics through a supplied command only in edit mode;
' setAddParams fills the same two values for an insert, and updateMySong copies them onto the
' cached song in curSongs. Toolbar and menu handlers cover the clipboard, undo/redo, style
' toggles, font choice and importing PDF, RTF or text files.
Option Strict Off
Option Explicit On

Imports VistaDB.Provider

Imports MibeVel.LanguageStrings

Public Class EditLyrics : Inherits UserControl : Implements iSongEditorPanel

    Private pmySong As Song

    ''' <summary>
    ''' Set by the constructor; Save runs its update only when this is True.
    ''' </summary>
    Private mbEdit As Boolean
    ''' <summary>
    ''' False while LoadSettings fills the box, so that programmatic text changes are not counted as
    ''' user edits; set True once loading ends.
    ''' </summary>
    Private mbFirst As Boolean
    Private mbChanged As Boolean
    Private pErrmsg As String = ""
    Dim rtbCopy As RichTextBoxPrintCtrl
    ''' <summary>
    ''' Plain text of the box right after loading; hasChanges compares against it.
    ''' </summary>
    Dim strOrigtext As String

    Public Event Ontagchanged As TagChangedEventHandler
    ''' <summary>
    ''' Shadows the base Tag so that every assignment raises Ontagchanged, even when the new value
    ''' equals the old one.
    ''' </summary>
    Public Overloads Property Tag() As Object
        Get
            Return MyBase.Tag
        End Get
        Set(ByVal value As Object)
            MyBase.Tag = value
            Dim myargs As New TagEventArgs(value)
            RaiseEvent Ontagchanged(Me, myargs)
        End Set
    End Property

    Public Sub New(ByVal thisEdit As Boolean, ByVal thisSong As Song)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mbEdit = thisEdit
        pmySong = thisSong

    End Sub

    Public Property errormessage() As String Implements iSongEditorPanel.errormessage
        Get
            Return pErrmsg
        End Get
        Set(ByVal value As String)
            pErrmsg = value
        End Set
    End Property

    Public Function hasChanges() As Boolean Implements iSongEditorPanel.hasChanges

        ' mbChanged is never cleared here, so once an edit is seen, reverting the text still
        ' reports changes until LoadSettings runs again.
        If rtbLyrics.Text <> strOrigtext Then
            mbChanged = True
        End If

        hasChanges = mbChanged
    End Function

    ''' <summary>
    ''' Lyrics need no validation, so this panel never blocks a save.
    ''' </summary>
    Public Function IsValid() As Boolean Implements iSongEditorPanel.IsValid
        Return True
    End Function

    Public Sub LoadSettings() Implements iSongEditorPanel.LoadSettings
        ' Cleared first so the fill below does not trip rtbLyrics_TextChanged.
        mbFirst = False
        ' Both assignments raise Ontagchanged, leaving Tag as "".
        Tag = New Object
        Tag = ""

        rtbLyrics.BackColor = CurrentUser.controlBackColour

        ' An empty LyricsFile means only plain lyrics exist, so they are inserted at the caret.
        ' Otherwise the value is tried as RTF, and if the box rejects it with an exception, it is
        ' shown as plain text instead.
        If pmySong.LyricsFile = "" Then
            rtbLyrics.SelectedText = pmySong.Lyrics
        Else
            Try
                rtbLyrics.Rtf = pmySong.LyricsFile
            Catch ex As System.Exception
                rtbLyrics.Text = pmySong.LyricsFile
            End Try

        End If

        rtbLyrics.ForeColor = CurrentUser.controlForeColour

        ' Snapshot taken after loading, so hasChanges compares against the loaded text.
        strOrigtext = rtbLyrics.Text

        mbFirst = True
        mbChanged = False
        setToolstrip(ToolStrip3)

        tbrItalic.Font = New Drawing.Font(My.Settings.fontctl.FontFamily, CurrentUser.ctlFontsize, FontStyle.Italic)
        tbrBold.Font = New Drawing.Font(My.Settings.fontctl.FontFamily, CurrentUser.ctlFontsize, FontStyle.Bold)
        tbrUnderline.Font = New Drawing.Font(My.Settings.fontctl.FontFamily, CurrentUser.ctlFontsize, FontStyle.Underline)

    End Sub

    Public Property mySong() As Song Implements iSongEditorPanel.mySong
        Get
            mySong = pmySong
        End Get
        Set(ByVal value As Song)
            pmySong = value
        End Set
    End Property

    Public Sub Save(ByVal cmd As VistaDBCommand) Implements iSongEditorPanel.Save

        ' Outside edit mode nothing is written, and errormessage keeps its previous value.
        If mbEdit Then
            Try
                cmd.CommandType = Data.CommandType.Text
                ' Stores both the formatted RTF and the plain text, and the database stamps
                ' maintdate through GETDATE().
                cmd.CommandText = "Update songs set maintdate = GETDATE(), LyricsFile = @LyricsFile, LyricsText = @LyricsText where songID = @songID"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@LyricsFile", rtbLyrics.Rtf)
                cmd.Parameters.AddWithValue("@LyricsText", rtbLyrics.Text)
                cmd.Parameters.AddWithValue("@songID", mySong.SongID)
                ' Exactly one row must match the songID. Zero rows gives the error text, and
                ' success clears any earlier message; an exception's message goes through the
                ' errormessage property instead.
                If cmd.ExecuteNonQuery <> 1 Then
                    pErrmsg = "Cannot update song with new lyrics"
                Else
                    pErrmsg = ""
                End If
            Catch ex As Exception
                errormessage = ex.Message
            End Try
        End If

    End Sub

    Private Sub rtbLyrics_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtbLyrics.TextChanged
        ' Each edit after loading sets Tag again, so Ontagchanged fires on every change, not just
        ' the first.
        If mbFirst Then
            mbChanged = True
            Tag = "changed"
        End If
    End Sub

    Private Sub EnableUndoButtons(ByVal bVal As Boolean)
        cmUndo.Enabled = bVal
    End Sub

    Private Sub cmUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmUndo.Click

        ' Guarded so that clicking with an empty undo stack does nothing.
        If (rtbLyrics.CanUndo) Then
            rtbLyrics.Undo()
        End If

    End Sub

    Private Sub cmRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmRedo.Click

        If (rtbLyrics.CanRedo) Then
            rtbLyrics.Redo()
        End If
    End Sub

    Private Sub cmSelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmSelAll.Click
        Try
            rtbLyrics.SelectAll()
        Catch ex As Exception
            ShowMessageBox(getLangCopyPaste("Unable to select all."), getLangCopyPaste("Select all"), "OK", "")
        End Try
    End Sub

    Private Sub cmCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmCopy.Click
        Try
            rtbLyrics.Copy()
        Catch ex As Exception
            ShowMessageBox(getLangCopyPaste("Unable to copy."), getLangCopyPaste("Copy"), "OK", "")
        End Try
    End Sub

    Private Sub cmCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmCut.Click
        Try
            rtbLyrics.Cut()
        Catch ex As Exception
            ShowMessageBox(getLangCopyPaste("Unable to cut."), getLangCopyPaste("Cut"), "OK", "")
        End Try
    End Sub

    Private Sub cmPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmPaste.Click
        Try
            PasteIntoRichTextBox(rtbLyrics)
            ' Resets the whole box to the user's text colour, because pasted content may carry its
            ' own colour.
            rtbLyrics.ForeColor = CurrentUser.controlForeColour
        Catch ex As Exception
            ShowMessageBox(getLangCopyPaste("Unable to paste."), getLangCopyPaste("Paste"), "OK", "")
        End Try
    End Sub

    ''' <summary>
    ''' Prefers RTF over plain text and replaces the current selection. Tab characters become five
    ''' spaces in either format. If the clipboard holds neither format, nothing is inserted but the
    ''' selection colour is still set.
    ''' </summary>
    Public Sub PasteIntoRichTextBox(ByVal rtb As System.Windows.Forms.RichTextBox)
        Try
            Dim d As IDataObject = Clipboard.GetDataObject

            If d.GetDataPresent(DataFormats.Rtf, False) Then
                rtb.SelectedRtf = Replace(d.GetData(DataFormats.Rtf).ToString, vbTab, Space(5))

            ElseIf d.GetDataPresent(DataFormats.Text, True) Then
                ' The True argument lets other text formats be converted to plain text.
                rtb.SelectedText = Replace(d.GetData(DataFormats.Text, True).ToString, vbTab, Space(5))
            End If
            rtb.SelectionColor = CurrentUser.controlForeColour

        Catch ex As Exception
            ShowMessageBox(getLangCopyPaste("Unable to paste."), getLangCopyPaste("Paste"), "OK", "")
        End Try

    End Sub

    Private Sub csmItalics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles csmItalics.Click
        makeItalics()
    End Sub

    ''' <summary>
    ''' Toggles italic while keeping the other styles by adding or subtracting the flag. For
    ''' example, Bold (1) plus Italic (2) gives 3, and toggling again gives 1. A selection that
    ''' mixes fonts has no SelectionFont, so it is left unchanged.
    ''' </summary>
    Private Sub makeItalics()
        Dim font1 As System.Drawing.Font
        Dim f As FontStyle

        If rtbLyrics.SelectionFont IsNot Nothing Then

            font1 = rtbLyrics.SelectionFont

            If rtbLyrics.SelectionFont Is Nothing Then
                f = CType(font1.Style + FontStyle.Italic, FontStyle)
            Else
                If rtbLyrics.SelectionFont.Italic Then
                    f = CType(font1.Style - FontStyle.Italic, FontStyle)
                Else
                    f = CType(font1.Style + FontStyle.Italic, FontStyle)
                End If
            End If
            ' Builds a new font with the same family and size, because a Font's style cannot be
            ' changed in place.
            rtbLyrics.SelectionFont = New Drawing.Font(font1.FontFamily, font1.Size, f)
        End If
    End Sub

    Private Sub tsOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsOpen.Click
        Dim ofn2 As New OpenFileDialog()
        Dim strext As String
        Dim strfile As String
        Dim strtemp As String = ""

        Try
            With ofn2
                .Filter = "Pdf files(*.pdf;*.txt;*.rtf)|*.pdf;*.txt;*.rtf"
                .FilterIndex = 1 'filter to show
                .AddExtension = True 'automatically adds extensions
                If (.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                    strfile = ofn2.FileName
                    If strfile = "" Then Exit Sub
                    ' Lowercased so that ".PDF" or ".Txt" still match the cases below.
                    strext = My.Computer.FileSystem.GetFileInfo(ofn2.FileName).Extension
                    strext = strext.ToLower()
                Else
                    Exit Sub
                End If
            End With

            Select Case strext
                Case ".pdf"
                    ' Runs the PDF import dialog in the song's language. On OK its text goes in at
                    ' the caret; on cancel, Exit Select skips to the colour reset. Using disposes
                    ' the dialog either way.
                    Using ipdf As New ImportChordsPDF2(strfile, 5)
                    ipdf.intLanguage = mySong.sLanguage
                    ipdf.ShowDialog()
                    If ipdf.DialogResult <> System.Windows.Forms.DialogResult.OK Then
                        Exit Select
                    End If
                    rtbLyrics.SelectedText = ipdf.rtbText.Text
                    End Using
                Case ".rtf"
                    ' LoadFile replaces the whole contents, so the old plain text is kept and, if
                    ' not empty, inserted again at the caret, losing its formatting.
                    strtemp = rtbLyrics.Text
                    rtbLyrics.LoadFile(strfile, RichTextBoxStreamType.RichText)
                    If strtemp = "" Then Exit Select
                    rtbLyrics.SelectedText = strtemp

                Case ".txt"
                    ' Reads the whole file, inserts it at the caret, then moves the caret to the
                    ' start. An empty file changes nothing.
                    Dim objStreamReader As System.IO.StreamReader
                    objStreamReader = System.IO.File.OpenText(strfile)
                    Dim sText As String = objStreamReader.ReadToEnd
                    objStreamReader.Close()

                    If sText <> "" Then
                        rtbLyrics.SelectedText = sText
                        rtbLyrics.SelectionStart = 0
                        rtbLyrics.SelectionLength = 0
                    End If
            End Select

            ' Runs after every case, including a cancelled PDF import, because loaded or inserted
            ' text may carry other colours.
            rtbLyrics.ForeColor = CurrentUser.controlForeColour
        Catch ex As Exception
            ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
        End Try
    End Sub

    Private Sub tbrBold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbrBold.Click
        Dim font1 As System.Drawing.Font
        Dim f As FontStyle

        If rtbLyrics.SelectionFont IsNot Nothing Then

            font1 = rtbLyrics.SelectionFont

            ' Same flag toggle as makeItalics, using Bold (1).
            If rtbLyrics.SelectionFont.Bold Then
                f = CType(font1.Style - FontStyle.Bold, FontStyle)
            Else
                f = CType(font1.Style + FontStyle.Bold, FontStyle)
            End If

            rtbLyrics.SelectionFont = New Drawing.Font(font1.FontFamily, font1.Size, f)
        End If
    End Sub

    Private Sub tbrItalic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbrItalic.Click
        makeItalics()
    End Sub

    Private Sub tbrUnderline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbrUnderline.Click
        Dim f As FontStyle

        If rtbLyrics.SelectionFont IsNot Nothing Then
            Dim font1 As Drawing.Font = rtbLyrics.SelectionFont

            ' Same flag toggle as makeItalics, using Underline (4).
            If rtbLyrics.SelectionFont.Underline Then
                f = CType(font1.Style - FontStyle.Underline, FontStyle)
            Else
                f = CType(font1.Style + FontStyle.Underline, FontStyle)
            End If

            rtbLyrics.SelectionFont = New Drawing.Font(font1.FontFamily, font1.Size, f)
        End If
    End Sub

    Private Sub tbrFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbrFont.Click

        ' A mixed-font selection returns Nothing, so the dialog opens with its default font.
        If rtbLyrics.SelectionFont IsNot Nothing Then
            FontDialog1.Font = rtbLyrics.SelectionFont
        Else
            FontDialog1.Font = Nothing
        End If

        FontDialog1.ShowApply = True

        If FontDialog1.ShowDialog() = DialogResult.OK Then
            rtbLyrics.SelectionFont = FontDialog1.Font
        End If
    End Sub

    ''' <summary>
    ''' Alignment applies to every paragraph the selection touches.
    ''' </summary>
    Private Sub tbrLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        rtbLyrics.SelectionAlignment = HorizontalAlignment.Left
    End Sub

    Private Sub tbrCenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        rtbLyrics.SelectionAlignment = HorizontalAlignment.Center
    End Sub

    Private Sub tbrRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        rtbLyrics.SelectionAlignment = HorizontalAlignment.Right
    End Sub

#Region "Interface implementations"
    ''' <summary>
    ''' These interface members need no work for the lyrics panel.
    ''' </summary>
    Public Sub AddToList() Implements iSongEditorPanel.AddToList

    End Sub

    Public Sub RemoveFromList() Implements iSongEditorPanel.RemoveFromList

    End Sub

    Public Sub changeIndex() Implements iSongEditorPanel.changeIndex

    End Sub

    Public Sub updateMySong() Implements iSongEditorPanel.updateMySong
        ' Finds the cached song by its SongID as a string key and updates its RTF and plain
        ' lyrics, matching what Save writes.
        Dim s1 As Song = CType(curSongs(mySong.SongID.ToString), Song)
        s1.LyricsFile = rtbLyrics.Rtf

        s1.Lyrics = rtbLyrics.Text

    End Sub

    ''' <summary>
    ''' Only sets values, so the command must already contain both named parameters.
    ''' </summary>
    Public Sub setAddParams(cmd As VistaDBCommand) Implements iSongEditorPanel.setAddParams
        With cmd
            .Parameters("@LyricsFile").Value = rtbLyrics.Rtf
            .Parameters("@LyricsText").Value = rtbLyrics.Text
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Signature used by Ontagchanged, passing the new Tag value in TagEventArgs.
    ''' </summary>
    Public Delegate Sub TagChangedEventHandler(ByVal sender As Object, ByVal e As TagEventArgs)

    Private Sub cmFind_Click(sender As Object, e As EventArgs) Handles cmFind.Click
        ' The find and replace forms are modeless and receive the hosting form as activeParent.
        Dim frm As New frmFind With {.activeParent = Me.FindForm()}
        frm.Show()
    End Sub
    Private Sub cmFindReplace_Click(sender As Object, e As EventArgs) Handles cmFindReplace.Click
        Dim frm As New frmReplace With {.activeParent = Me.FindForm()}
        frm.Show()
    End Sub
End Class
