' Holds the application-wide shared state and the helper routines the forms call for song text,
' chord handling, data-folder setup and theming. The chord routines centre on IsChordLn, which
' decides line by line whether text is made of chords. The formatting routines colour lines with
' it, while the transpose, capo and language-translation routines rewrite chord lines character by
' character. As they do so they keep a running space balance, so that chords stay over the same
' lyric columns. The database start-up routines reset dataPath, audioFolder, defpicFolder and
' picFolder from the connection object; until then these folder globals hold their defaults. Most
' text routines read CurrentUser, ff and subChords, and the theme helpers copy CurrentUser's
' colours and the font in My.Settings onto controls.
Imports System.IO
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Text
Module AFmodule
    Public appName As String = ""
    ''' <summary>
    ''' Default data root under the user's Documents folder. initialisedb and changedb overwrite it
    ''' with the connection's data path. The two folder fields below are built from this default
    ''' only once, when the module starts, so both routines recompute them as well.
    ''' </summary>
    Public dataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Evsator Software\VeldaRa5"
    Public audioFolder As String = dataPath & "\Audio"
    ''' <summary>
    ''' Folder of captured sheet music, set by initialisedb and changedb to the Pics folder under
    ''' the data path, and replaced by checkpicfolder when the user picks another folder.
    ''' loadAnnotations reads annotation files from its Annotations subfolder.
    ''' </summary>
    Public picFolder As String
    Public defpicFolder As String = dataPath & "\Pics"
    Public CurrentUser As UserDetails
    Public UserReg As UserRegistration
    Public ff As FontFamily
    Public ClickSound As String = Application.StartupPath & "\click.wav"
    Public fontFolder As String = Application.StartupPath & "\Fonts"
    Public curPath As String = Application.StartupPath
    Public pfc As New Drawing.Text.PrivateFontCollection
    Public SaveCopy As Boolean
    Public chgColour As rtfColour
    Public chgPrintColour As rtfColour
    Public dbConnections As dbConClass
    Public curPlaylist As Playlist
    ''' <summary>
    ''' Chord-suffix list that IsChordLn consults for quality remainders of three to six characters.
    ''' The search starts at item 2, so item 1 is never compared.
    ''' </summary>
    Public subChords As Collection
    Public curSongs As Collection
    Public SongsHashTable As Hashtable
    Public gChord As SongChord
    Public curTopic As Topic
    Public curAuthor As Author
    Public curBible As Bible
    Public curLibrary As Library
    Public colLibraries As Collection
    Public gdefTempo As Integer
    Public gTempoTick As Boolean
    Public gIntroSecs As Integer
    Public gPageSetting As Integer
    Public gCanvas As Boolean
    Private currentFont As Font
    Private newFontStyle As FontStyle
    Public gChgColours, gChgPaging, gChgPL, gChgTempo, gChgStartUp, gChgFont As Boolean
    Public curimportTitles As Collection
    Public gBible As Bible
    Public pbCol As Collection
    Public gMsgResult As DialogResult
    Public curIcons As Collection
    Public colCountries As Collection
    Public getIcon As LinkIcon
    Public gInchH, gInchW As Double
    Public gPixelH, gPixelW As Integer
    Public importcon As dbConClass
    Public frmImp As ProcessImport
    Public fName As String = ""
    Public gbPacked As Boolean = False
    Public AutoComplete As Boolean = True
    Public dontresize As Boolean = False
    Public gCancel As Boolean = False
    Public gIndexViewed As Boolean = False
    Public gFirstUse As Boolean = False
    Public gChgLib As Boolean = False
    Public gClosingDown As Boolean = False
    Public gRestart As Boolean = False
    Public gCancelSong As Boolean = False
    Public gLangChanged As Boolean = False
    Public gVoucherAction As Boolean = False
    Public gNewVersion As String = ""
    Public gDBnotfound As Boolean = False
    Public strChSymbol As String = ""
    Public gDuplicateImportGUIDs As String = ""
    Public MusicImportType As Integer = 0
    Public editImagePath As String = ""
    Public gAddImage As Boolean = False
    Public g_caller As Integer = 0

    ''' <summary>
    ''' Win32 window-data query; its index argument takes the WindowLongFlags values declared below.
    ''' </summary>
    Public Declare Ansi Function GetWindowLong Lib "user32.dll" Alias "GetWindowLongA" (ByVal prmlngWindowHandle As Long, ByVal prmlngIndex As _
       WindowLongFlags) As Long

    ''' <summary>
    ''' Standard Win32 GetWindowLong indexes: the negative values select window data, and the DWLP_
    ''' entries are byte offsets into a dialog's extra window memory.
    ''' </summary>
    Public Enum WindowLongFlags As Integer
        GWL_EXSTYLE = -20
        GWLP_HINSTANCE = -6
        GWLP_HWNDPARENT = -8
        GWL_ID = -12
        GWL_STYLE = -16
        GWL_USERDATA = -21
        GWL_WNDPROC = -4
        DWLP_USER = &H8
        DWLP_MSGRESULT = &H0
        DWLP_DLGPROC = &H4
    End Enum
    ''' <summary>
    ''' Platform SendMessage from user32, with the handle and both message parameters passed as
    ''' 32-bit integers.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32")> _
    Public Function SendMessage(ByVal hWnd As Integer, ByVal msg As UInteger, ByVal wp As Integer, ByVal lp As Integer) As Integer
    End Function

    ''' <summary>
    ''' Shows or hides the home form's main layout panel and main toolstrip together, acting on the
    ''' form's default instance.
    ''' </summary>
    Public Sub MDIctls(bVal As Boolean)

        With frmHome
            .tlpMain.Visible = bVal
            .tsMain.Visible = bVal
        End With
    End Sub
    ''' <summary>
    ''' Joins authors as "Forename Surname" items, with commas between the leading names and " and "
    ''' before the last. Three authors F1 S1, F2 S2 and F3 S3 give "F1 S1, F2 S2 and F3 S3", and one
    ''' author gives just that name. An empty list gives empty text, and the result is cut to 100
    ''' characters.
    ''' </summary>
    Function myAuthors(auth As Authors) As String
        myAuthors = ""
        Dim j As Integer
        Dim auth1 As String
        auth1 = ""
        If auth.Count > 0 Then
            auth1 = auth(0).Forename & " " & auth(0).Surname
            For j = 1 To auth.Count - 1
                ' The last index takes " and " instead of a comma; with two authors the loop runs
                ' once and goes straight to this branch.
                If j = auth.Count - 1 Then
                    auth1 += " and " & auth(j).Forename & " " & auth(j).Surname
                Else
                    auth1 += ", " & auth(j).Forename & " " & auth(j).Surname
                End If
            Next
        End If
        myAuthors = auth1
        If myAuthors.Length > 100 Then myAuthors = Mid(myAuthors, 1, 100)
    End Function
    ''' <summary>
    ''' Joins topic descriptions with ", " and cuts the result to 500 characters; a Nothing or empty
    ''' topic list yields empty text.
    ''' </summary>
    Function myTopics(tpc As Song.SongTopics) As String
        Dim j As Integer
        Dim topictext As String = ""
        If tpc Is Nothing Then Return ""
        If tpc.Count > 0 Then
            topictext = tpc(0).TopicDesc
            For j = 1 To tpc.Count - 1
                topictext += ", " & tpc(j).TopicDesc
            Next

        End If
        If topictext.Length > 500 Then
            topictext = Mid(topictext, 1, 500)
        End If
        Return topictext
    End Function
    ''' <summary>
    ''' Joins the Bible reference strings with ", ". Unlike myAuthors and myTopics there is no
    ''' length cap, and an empty list leaves the result empty.
    ''' </summary>
    Function myBibleRefs(br As Song.SongBiblerefs) As String
        myBibleRefs = ""
        Dim j As Integer
        If br.Count > 0 Then
            myBibleRefs = br(0).BibleString
            For j = 1 To br.Count - 1
                myBibleRefs += ", " & br(j).BibleString
            Next

        End If
    End Function
    ''' <summary>
    ''' Acts only when picFolder does not exist. After the user accepts the missing-folder dialog,
    ''' it keeps reopening a folder browser rooted at My Computer until validDataFolder accepts the
    ''' chosen path. Cancelling the browser, or an error while checking, leaves picFolder unchanged.
    ''' </summary>
    Public Sub checkpicfolder()

        If Not My.Computer.FileSystem.DirectoryExists(picFolder) Then
            PicFolderMissing.lblpicFolder.Text = picFolder
            PicFolderMissing.ShowDialog()

            If PicFolderMissing.DialogResult = DialogResult.OK Then
                Dim dlg As New FolderBrowserDialog()
                Dim isValid As Boolean = False
                Dim startFolder As String = picFolder
                dlg.RootFolder = Environment.SpecialFolder.MyComputer
                dlg.Description = getLangMessage("Browse for folder which contains captured sheet music.")
                dlg.ShowNewFolderButton = False
                ' The loop ends only when the chosen path lies on a fixed drive. validDataFolder
                ' shows its own message for other drive types, so the browser simply appears
                ' again.
                Do While isValid = False
                    If dlg.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
                    Try
                        Dim drives As DriveInfo() = DriveInfo.GetDrives()
                        isValid = validDataFolder(dlg.SelectedPath)
                    Catch ex As Exception
                        gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
                        Exit Sub
                    End Try

                Loop
                Try
                    ' The global is set first and then CurrentUser.setPicFolder is called. If that
                    ' call fails, the error is shown but picFolder keeps the new path.
                    picFolder = dlg.SelectedPath
                    CurrentUser.setPicFolder()
                Catch ex As Exception
                    gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
                End Try

                dlg = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    ''' Finds the drive whose root name, such as "C:\", is the prefix of the path, and accepts it
    ''' only if it is a fixed drive. A removable or network drive shows a message and returns False.
    ''' A path that matches no drive root returns the Boolean default, False.
    ''' </summary>
    Function validDataFolder(strPath As String) As Boolean
        Dim drives As DriveInfo() = DriveInfo.GetDrives()
        Dim drive As DriveInfo
        For Each drive In drives
            If Mid(strPath, 1, drive.Name.Length) = drive.Name Then
                If drive.DriveType = DriveType.Fixed Then
                    validDataFolder = True
                Else
                    ShowMessageBox("Only fixed drives can be used for the library", "Select a fixed drive", "OK", "")
                    validDataFolder = False
                End If
                ' The first drive whose root matches decides the result; later drives are not
                ' examined.
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' Rebuilds thisSong.ChordLines as a Collection of the zero-based line indexes that IsChordLn
    ''' accepts, each keyed by its index as text. Blank or whitespace-only lines are skipped, which
    ''' matters because IsChordLn returns True for a line with no tokens. ExtractLyrics uses this
    ''' set to drop chord lines.
    ''' </summary>
    Public Sub getChordLines(rtbctl As RichTextBoxPrintCtrl, thisSong As Song)
        Dim i As Integer = 0
        thisSong.ChordLines = New Collection
        With rtbctl
            For i = 0 To .Lines.Length - 1
                If Trim(.Lines(i)) = String.Empty Then
                    Continue For
                End If
                If IsChordLn(.Lines(i), thisSong.sLanguage) Then
                    thisSong.ChordLines.Add(i, i.ToString)
                End If
            Next
        End With
    End Sub
    ''' <summary>
    ''' Reapplies the song's base formatting line by line. Each line is selected and given a new
    ''' font from ff at the song's size and the user's style, with italics kept only where the
    ''' line's current font is italic. The line is then coloured as chord or lyric text according to
    ''' IsChordLn in the song's language.
    ''' </summary>
    Public Sub ParseText(rtbctl As RichTextBoxPrintCtrl, thisSong As Song)
        Dim fsize As Single = thisSong.fSize
        Dim i As Integer = 0
        With rtbctl
            Try
                For i = 0 To .Lines.Length - 1
                    .SelectionStart = .GetFirstCharIndexFromLine(i)
                    .SelectionLength = .Lines(i).Length
                    ' An empty line has nothing to select, so one character is selected instead;
                    ' the font and colour are still set at that position.
                    If .SelectionLength = 0 Then .SelectionLength = 1
                    ' SelectionFont is Nothing when the selection mixes fonts. Such a line gets
                    ' the plain user style and loses any italics.
                    If rtbctl.SelectionFont Is Nothing Then
                        rtbctl.SelectionFont = New Font(ff, fsize, CurrentUser.fstyle)
                    ElseIf rtbctl.SelectionFont.Italic Then
                        rtbctl.SelectionFont = New Font(ff, fsize, CurrentUser.fstyle Or FontStyle.Italic)
                    Else
                        rtbctl.SelectionFont = New Font(ff, fsize, CurrentUser.fstyle)
                    End If
                    If IsChordLn(.Lines(i), thisSong.sLanguage) Then
                        rtbctl.SelectionColor = CurrentUser.userRTFColour.ChordCol
                    Else
                        rtbctl.SelectionColor = CurrentUser.userRTFColour.Textcol
                    End If
                Next

                ' Leaves the caret at the start with nothing selected. An exception part way
                ' through is swallowed, skips this reset and leaves the rest of the lines
                ' unformatted.
                .SelectionStart = 0
                .SelectionLength = 0
            Catch

            End Try

        End With

    End Sub
    ''' <summary>
    ''' Same line formatting as ParseText but with a fixed 12-point size and no italics carried
    ''' over. The chord test uses the language passed in rather than a song's language.
    ''' </summary>
    Public Sub ParsepdfText(rtbctl As RichTextBoxPrintCtrl, intLanguage As Integer)
        Dim fsize As Single = 12
        Dim i As Integer = 0
        With rtbctl
            Try
                For i = 0 To .Lines.Length - 1
                    .SelectionStart = .GetFirstCharIndexFromLine(i)
                    .SelectionLength = .Lines(i).Length
                    If .SelectionLength = 0 Then .SelectionLength = 1
                    rtbctl.SelectionFont = New Font(ff, fsize, CurrentUser.fstyle)
                    If IsChordLn(.Lines(i), intLanguage) Then
                        rtbctl.SelectionColor = CurrentUser.userRTFColour.ChordCol
                    Else
                        rtbctl.SelectionColor = CurrentUser.userRTFColour.Textcol
                    End If
                Next

                .SelectionStart = 0
                .SelectionLength = 0
            Catch

            End Try

        End With

    End Sub
    ''' <summary>
    ''' Takes a 1-based position just after an opening bracket and returns the 1-based position of
    ''' its matching ')'. Nested '(' are handled by recursion, resuming after their close, and 0
    ''' means no match. For "A(b(c))D" called at 3, it recurses at 5, gets 6 back, then finds ')' at
    ''' 7 and returns 7.
    ''' </summary>
    Private Function foundEndBracket(i As Integer, str As String) As Integer
        Dim j As Integer
        While i <= str.Length

            If Mid(str, i, 1) = "(" Then
                i += 1
                j = foundEndBracket(i, str)
                If j > 0 Then
                    i = j
                Else
                    Return 0
                End If
            ElseIf Mid(str, i, 1) = ")" Then
                Return i
            End If
            i += 1
            ' Running off the end without a ')' reports no match, so callers treat the bracket as
            ' unclosed.
            If i > str.Length Then Return 0
        End While
        Return 0
    End Function
    ''' <summary>
    ''' Returns True when every space-separated token of the line looks like a chord in the given
    ''' language: 0 English, 1 German, 2 French, as translatedKey labels them. The first token that
    ''' fails returns False. Bar, colon, slash, star and dash separate tokens, '+' is dropped, and
    ''' bracketed text is cut out first. A line with no tokens left, such as a blank one, returns
    ''' True.
    ''' </summary>
    Public Function IsChordLn(strtext As String, intLanguage As Integer) As Boolean
        Dim chext As Boolean = True
        Dim j, k As Integer
        j = 1
        k = 1
        Dim chstr As String = ""
        Dim remnant As String = ""
        Dim newstr As String = ""
        ' Turning separators into spaces splits "G/B" or "|C - D|" into separate root tokens, each
        ' checked on its own.
        Dim snt = Replace(strtext, "|", " ")
        snt = Replace(snt, ":", " ")
        snt = Replace(snt, "/", " ")
        snt = Replace(snt, "*", " ")
        snt = Replace(snt, "-", " ")
        ' '+' is deleted rather than turned into a space, so "C+" is tested as "C".
        snt = Replace(snt, "+", "")

        snt = Trim(snt)
        ' Removes each bracketed group, nested ones included, and joins the text on both sides:
        ' "A(b(c))D" becomes "AD". An unclosed '(' makes the whole line count as not chords.
        k = InStr(snt, "(")
        Dim intsearch As Integer = 0
        While k > 0
            If k = 0 Then Exit While
            If snt Is Nothing Then Return False
            intsearch = foundEndBracket(k + 1, snt)
            If intsearch > 0 Then
                snt = snt.Substring(0, k - 1) & snt.Substring(intsearch)
            Else
                Return False
            End If
            k = InStr(snt, "(")
        End While


        Dim strs() As String = Split(snt, " ")

        Dim v() As Char
        Dim intindent As Integer
        For j = 0 To strs.Length - 1
            newstr = strs(j)
            If newstr <> "" Then
                ' French roots are two letters (La, Si, Do, Ré or Re, Mi, Fa) or "Sol". intindent
                ' is the length of the part already recognised, and a one-letter token is rejected
                ' at once.
                If intLanguage = 2 Then
                    If newstr.Length = 1 Then Return False
                    chstr = Left(newstr, 2)
                    Select Case chstr
                        Case "La", "Si", "Do", "Ré", "Re", "Mi", "Fa"
                            intindent = 2
                        Case "So"
                            If newstr.Length > 2 And Left(newstr, 3) = "Sol" Then
                                intindent = 3
                            Else
                                Return False
                            End If
                        Case Else
                            Return False
                    End Select
                Else
                    ' Other languages use a single letter A to G; "H" is accepted only when the
                    ' language is not 0.
                    chstr = Left(newstr, 1)
                    Select Case chstr
                        Case "A", "B", "C", "D", "E", "F", "G"
                            intindent = 1
                        Case "H"
                            If intLanguage <> 0 Then
                                intindent = 1
                            Else
                                Return False
                            End If
                        Case Else
                            Return False
                    End Select
                End If
                If newstr.Length > intindent Then

                    ' German spellings take suffixes instead of b or #. "As" and "Es" use two
                    ' characters, while "Asus" and "Esus" use four, so that "sus" is not read as
                    ' the flat "s". "is" or "es" after any root uses three, as in "Cis". Other
                    ' languages accept one "b" or "#" after the root.
                    Select Case intLanguage
                        Case 1
                            remnant = Mid(newstr, 2, 1)
                            If remnant = "s" Then
                                If chstr = "A" Or chstr = "E" Then
                                    If newstr.Length > 3 Then
                                        If Mid(newstr, 2, 3) = "sus" Then
                                            'is a suspended chord 
                                            intindent = 4
                                        Else
                                            intindent = 2
                                        End If
                                    Else
                                        intindent = 2
                                    End If

                                End If
                            ElseIf newstr.Length > 2 Then
                                remnant = Mid(newstr, 2, 2)
                                If remnant = "is" Or remnant = "es" Then
                                    intindent = 3
                                End If
                            End If
                        Case Else
                            chstr = Mid(newstr, intindent + 1, 1)
                            If chstr = "b" Or chstr = "#" Then
                                intindent += 1
                            End If
                    End Select

                    ' The rest of the token, in v, is the chord quality. A leading 'm', 'M' or the
                    ' character with code 176 is stripped as a quality mark. With two characters
                    ' left only that one goes; with more, "min" or "maj" go as a block, otherwise
                    ' one character. "Am7" leaves "m7", then "7".
                    If newstr.Length > intindent Then
                        v = Mid(newstr, intindent + 1).ToCharArray()
                        chstr = v(0)
                        If chstr = "m" Or chstr = "M" Or Asc(chstr) = 176 Then
                            Select Case v.Length
                                Case 1

                                Case 2
                                    v = Mid(newstr, intindent + 2).ToCharArray()
                                Case Else
                                    If Mid(newstr, intindent + 1, 3) = "min" Or Mid(newstr, intindent + 1, 3) = "maj" Then
                                        v = Mid(newstr, intindent + 4).ToCharArray()
                                    Else
                                        v = Mid(newstr, intindent + 2).ToCharArray()
                                    End If
                            End Select

                        End If
                        ' The remainder is judged by its length. None means a bare chord. One
                        ' character must be a quality mark or a digit from 1 to 9. Two must be
                        ' digits with a non-zero first, as in "11". Three to six must pass the
                        ' block checks below, and anything longer fails.
                        Select Case v.Length
                            Case 0

                            Case 1
                                chstr = v(0)
                                If chstr = "m" Or chstr = "M" Or Asc(chstr) = 176 Then
                                    'OK
                                Else
                                    If IsNumeric(chstr) Then
                                        If CInt(chstr) = 0 Then Return False
                                    Else
                                        Return False
                                    End If
                                End If
                            Case 2
                                If IsNumeric(v(0)) Then
                                    If CInt(v(0).ToString) = 0 Then Return False
                                    If Not IsNumeric(v(1)) Then Return False
                                Else
                                    Return False
                                End If
                            ' An optional leading digit shifts pos to 1. A fifth character must
                            ' then be a non-zero digit and a sixth a digit. For example, "add11"
                            ' passes with pos 0 and "7sus4" passes with pos 1, after which "add"
                            ' or "sus" must be found in subChords.
                            Case 3, 4, 5, 6
                                Dim pos As Integer = 0
                                Try
                                    If v.Length > 3 Then
                                        If IsNumeric(v(0)) Then
                                            pos += 1
                                        End If
                                        If v.Length - pos > 3 Then
                                            chstr = v(pos + 3)
                                            If IsNumeric(chstr) Then
                                                If CInt(chstr) = 0 Then Return False
                                            Else
                                                Return False
                                            End If
                                        End If
                                        If v.Length = pos + 5 Then
                                            chstr = v(pos + 4)
                                            If Not IsNumeric(chstr) Then
                                                Return False
                                            End If
                                        End If
                                    End If
                                Catch

                                End Try
                                ' chext becomes True only if the three-letter block at pos matches
                                ' an item of subChords from the second item on; a miss ends the
                                ' test with False.
                                chext = False
                                chstr = CStr(v(pos + 0)) & CStr(v(pos + 1)) & CStr(v(pos + 2))
                                For k = 2 To subChords.Count
                                    If chstr = subChords(k).ToString Then
                                        chext = True
                                        Exit For
                                    End If
                                Next
                                If chext = False Then Return False
                            Case Else
                                Return False
                        End Select
                    End If
                End If
            End If
        Next
        ' A failed suffix lookup has already returned False, so reaching here with chext True
        ' means every token passed.
        Return chext
    End Function
    Sub GetDataSetErrors(ds As DataSet)
        Dim table As DataTable
        Dim row As DataRow
        Try
            ds.EnforceConstraints = True

        Catch ex As Exception
            ' Get rows with errors and the columns in error
            For Each table In ds.Tables
                For Each row In table.GetErrors()
                    For Each column As DataColumn In row.GetColumnsInError()
                    Next
                Next
            Next
        End Try
    End Sub
    ''' <summary>
    ''' Formats lines like ParseText and also rewrites each non-blank chord line through CapoChords,
    ''' which writes every chord followed by its capo chord in brackets. Each pass looks up the line
    ''' start again, so a rewritten line's new length does not shift the selections of the lines
    ''' after it.
    ''' </summary>
    Public Sub CreateCapoChords(rtbctl As RichTextBoxPrintCtrl, thisSong As Song, thisKey As SongKey)
        Dim fsize As Single = thisSong.fSize
        Dim i As Integer = 0
        Dim isblank As Boolean = False
        Dim transValue As Short = thisKey.getTransVal()
        With rtbctl
            Try
                For i = 0 To .Lines.Length - 1
                    .SelectionStart = .GetFirstCharIndexFromLine(i)
                    .SelectionLength = .Lines(i).Length
                    If .SelectionLength = 0 Then
                        .SelectionLength = 1
                        isblank = True
                    Else
                        isblank = False
                    End If
                    If rtbctl.SelectionFont Is Nothing Then
                        rtbctl.SelectionFont = New Font(ff, fsize, CurrentUser.fstyle)
                    ElseIf rtbctl.SelectionFont.Italic Then
                        rtbctl.SelectionFont = New Font(ff, fsize, CurrentUser.fstyle Or FontStyle.Italic)
                    Else
                        rtbctl.SelectionFont = New Font(ff, fsize, CurrentUser.fstyle)
                    End If
                    If IsChordLn(.Lines(i), thisSong.sLanguage) Then
                        Dim slyr As String = .SelectedText
                        ' Blank lines are not rewritten, so the single character selected for an
                        ' empty line is never replaced.
                        If Not isblank Then
                            .SelectedText = CapoChords(slyr, thisKey, thisSong.sLanguage)
                        End If
                        rtbctl.SelectionColor = CurrentUser.userRTFColour.ChordCol
                    Else
                        rtbctl.SelectionColor = CurrentUser.userRTFColour.Textcol
                    End If
                Next

                .SelectionStart = 0
                .SelectionLength = 0
            Catch

            End Try

        End With

    End Sub
    ''' <summary>
    ''' Rewrites a chord line with each root and accidental replaced by thisKey's transposed chord,
    ''' copying suffixes, separators and bracketed text unchanged. i is a running column balance. A
    ''' positive i means the output is short and owes spaces, which are added at the next separator.
    ''' A negative i means it is long, and spaces are swallowed from later separator runs to pull
    ''' following chords back into their columns.
    ''' </summary>
    Public Function TransposedChordLine(strText As String, thisKey As SongKey, intpLang As Integer) As String
        Dim i As Integer = 0
        Dim j As Integer = 1
        Dim chchar As String = ""
        Dim chfull As String = ""
        Dim chPrev As String = ""
        Dim str As String = ""
        While j <= strText.Length

            If j > strText.Length Then Return str
            chchar = Mid(strText, j, 1)
            Select Case chchar
                Case " ", "|", ":", "/", "*", "-"

                    ' Owed spaces are paid before the separator, so the next chord keeps its
                    ' original column.
                    If i > 0 Then
                        str += Space(i)
                        i = 0
                    End If
                    ' While the line is over-long, a space followed by another separator or '(' is
                    ' dropped, regaining a column. A bar, colon, slash, star or dash followed by a
                    ' space keeps the symbol but skips the space. A lone separator between chords
                    ' is kept, so chords never touch.
                    If j + 1 <= strText.Length And i < 0 Then
                        chfull = Mid(strText, j, 2)
                        Select Case chfull
                            Case "  ", " |", " :", " (", " /", " *", " -"
                                i += 1
                            Case "| ", ": ", "/ ", "* ", "- "
                                i += 1
                                str += chchar
                                j += 1
                            Case Else
                                str += chchar
                        End Select
                    Else
                        str += chchar
                    End If
                ' Bracketed text is copied verbatim up to the next ')'; an unclosed bracket is
                ' copied to the end of the line and the result returned.
                Case "(" 'start brackets
                    If i > 0 Then
                        str += Space(i)
                        i = 0
                    End If
                    str += chchar
                    While chchar <> ")"
                        j += 1
                        If j > strText.Length Then Return str
                        chchar = Mid(strText, j, 1)
                        str += chchar
                        If chchar = ")" Then Exit While
                    End While
                Case Else
                    Dim continuer As Boolean = False
                    ' thisKey.keyEuro decides which characters can start a root: letters A to G
                    ' for 0, H as well for 1, and the French syllables for 2. The accidental
                    ' spelling below follows intpLang instead. A French root moves j past its
                    ' extra letters.
                    Select Case thisKey.keyEuro
                        Case 0
                            If InStr("ABCDEFG", chchar) > 0 Then
                                continuer = True
                            End If
                        Case 1
                            If InStr("ABCDEFGH", chchar) > 0 Then
                                continuer = True
                            End If
                        Case 2
                            If j < strText.Length Then
                                Select Case Mid(strText, j, 2)
                                    Case "La", "Si", "Do", "Re", "Ré", "Mi", "Fa"
                                        continuer = True
                                        chchar = Mid(strText, j, 2)
                                        j += 1
                                    Case "So"
                                        If j + 1 < strText.Length Then
                                            If Mid(strText, j, 3) = "Sol" Then
                                                continuer = True
                                                chchar = "Sol"
                                                j += 2
                                            End If
                                        End If
                                End Select
                            End If

                    End Select
                    If continuer Then
                        chPrev = chchar
                        If j < strText.Length Then
                            chfull = Mid(strText, j + 1, 1)
                            Select Case intpLang
                                Case 1
                                    If chfull = "s" Then
                                        ' could be As or Es else no chiff
                                        If chchar = "A" Or chchar = "E" Then
                                            chPrev = chchar & chfull
                                            j += 1
                                        End If
                                    ElseIf j + 1 < strText.Length Then
                                        chfull = Mid(strText, j + 1, 2)
                                        If chfull = "is" Or chfull = "es" Then
                                            chPrev = chchar & chfull
                                            j += 2
                                        End If
                                    End If
                                Case Else
                                    If chfull = "b" Or chfull = "#" Then
                                        chPrev = chchar & chfull
                                        j += 1
                                    End If
                            End Select
                        End If
                        ' Only the root with its accidental is transposed here; the chord's suffix
                        ' is copied unchanged by the loop below.
                        thisKey.setTransposeChord(chPrev, thisKey.TransValue)
                        str += thisKey.TransposeChord
                        ' The change in root length feeds the column balance. If thisKey turns "A"
                        ' into "Bb" in "A  D", i becomes -1, the first of the two spaces is
                        ' dropped and "Bb D" keeps D in column 4.
                        i += chPrev.Length - thisKey.TransposeChord.Length
                        ' Copies the suffix up to the end of the chord. A '/' is written and ends
                        ' the chord, so the bass note after it is transposed as a new root by the
                        ' outer loop. Other separators are left for the outer loop by stepping j
                        ' back. While the line is too long, a following double separator ends the
                        ' chord and regains one column.
                        While True
                            j += 1
                            If j > strText.Length Then Return str
                            If j + 1 <= strText.Length And i < 0 Then
                                chfull = Mid(strText, j, 2)
                                Select Case chfull
                                    Case "  ", " |", " :", " (", " /", " *", " -"
                                        i += 1
                                        Exit While
                                End Select
                            End If
                            chfull = Mid(strText, j, 1)
                            Select Case chfull
                                Case "/"
                                    str += chfull
                                    Exit While
                                Case " ", "|", ":", "*", "-"
                                    j -= 1
                                    Exit While
                                Case "("
                                    str += chfull
                                    While chfull <> ")"
                                        j += 1
                                        If j > strText.Length Then Return str
                                        chfull = Mid(strText, j, 1)
                                        str += chfull
                                    End While
                                Case Else
                                    str += chfull
                            End Select

                        End While

                    End If
                    Exit Select
            End Select
            j += 1
        End While
        Return str
    End Function
    Public Sub ShowHelpTopicId(ctl As Control, TopicId As Integer)
        callhelp.generalhelp()
    End Sub
    ''' <summary>
    ''' Normalises the colour text of a song after passing the editor's RTF to getColour. The first
    ''' line of the stored song file, or of the editor when there is no file, chooses
    ''' DefaultColour_1 when it is a chord line and DefaultColour_2 otherwise. If that differs from
    ''' SongColour, the old text is replaced in the editor RTF, the song file and the display text.
    ''' SongColour is then updated, so the next call finds nothing to change.
    ''' </summary>
    Public Sub setColour(rtbctl As RichTextBoxPrintCtrl, thisSong As Song)
        Dim strNewColour As String
        With thisSong
            If rtbctl.Lines.Length > 0 Then
                Call .getColour(rtbctl.Rtf)

                ' A separate box that is never put on a form is used to read the stored RTF's
                ' lines without touching the editor.
                Dim strcompare As New RichTextBoxPrintCtrl
                If thisSong.SongFile <> "" Then
                    strcompare.Rtf = thisSong.SongFile
                Else
                    strcompare.Rtf = rtbctl.Rtf
                End If
                Dim bCol As Boolean = IsChordLn(strcompare.Lines(0), thisSong.sLanguage)
                If bCol Then
                    strNewColour = CurrentUser.DefaultColour_1
                Else
                    strNewColour = CurrentUser.DefaultColour_2
                End If
                If .SongColour <> strNewColour Then
                    ' The replacement is plain string substitution over the whole RTF, so every
                    ' occurrence of the old colour text is changed, not just the colour
                    ' definition.
                    rtbctl.Rtf = Replace(rtbctl.Rtf, .SongColour, strNewColour)

                    If .SongFile IsNot Nothing Then
                        .SongFile = Replace(.SongFile, .SongColour, strNewColour)
                    End If
                    If .DisplayText IsNot Nothing Then
                        .DisplayText = Replace(.DisplayText, .SongColour, strNewColour)
                    End If
                    .SongColour = strNewColour
                End If

            End If
            ' The user's background colour is applied whether or not the editor had any lines.
            rtbctl.BackColor = CurrentUser.userRTFColour.BackColour
        End With
    End Sub
    ''' <summary>
    ''' Sets the editor's RTF colour table to CurrentUser.DefaultColour_2 by swapping the whole
    ''' colour-table group found by getHiddenColour. It then applies the user's background colour.
    ''' </summary>
    Public Sub checkColour(rtbctl As RichTextBoxPrintCtrl)
        Dim hiddenColor As String
        If rtbctl.Lines.Length > 0 Then
            hiddenColor = getHiddenColour(rtbctl.Rtf)
            If hiddenColor <> CurrentUser.DefaultColour_2 Then
                rtbctl.Rtf = Replace(rtbctl.Rtf, hiddenColor, CurrentUser.DefaultColour_2)
            End If
        End If
        rtbctl.BackColor = CurrentUser.userRTFColour.BackColour
    End Sub

    ''' <summary>
    ''' Returns the RTF colour-table group from "{\colortbl" through the first '}' after it, braces
    ''' included. For "{\rtf1{\colortbl ;\red0\green0\blue0;}..." it returns "{\colortbl
    ''' ;\red0\green0\blue0;}". RTF without a colour table gives no text.
    ''' </summary>
    Public Function getHiddenColour(strHidden As String) As String
        Dim intStart As Integer = 0
        Dim intEnd As Integer = 0
        Dim strHiddenColour As String = ""
        intStart = InStr(strHidden, "{\colortbl")
        If intStart > 0 Then
            intEnd = InStr(intStart + 1, strHidden, "}")
            If intEnd > intStart Then
                strHiddenColour = Mid(strHidden, intStart, intEnd + 1 - intStart)
            End If
        End If
        getHiddenColour = strHiddenColour
    End Function
    ''' <summary>
    ''' Plays the embedded click resource in background mode, so the caller does not wait for the
    ''' sound to finish.
    ''' </summary>
    Public Sub PlayClick()
        My.Computer.Audio.Play(My.Resources.CLICK, AudioPlayMode.Background)
    End Sub
    ''' <summary>
    ''' Sorts a 1-based VB Collection in place by selection. For each position i, it finds the
    ''' smallest (or, descending, largest) value of the named property among items i to Count and
    ''' moves that item before i, keeping the same object. Values are read late-bound and compared
    ''' as strings, so numbers sort as text ("10" before "9"), and among equal values the earlier
    ''' item stays first.
    ''' </summary>
    Public Sub SortCollection(ByVal col As Collection, ByVal psSortPropertyName As String, ByVal pbAscending As Boolean, Optional ByVal psKeyPropertyName As String = "")
        ' Check for optional key property
        Dim lbUseKeyValue As Boolean = psKeyPropertyName <> ""
        Dim lvBeingMoved As Object
        Dim lvInOrder As Object
        ' Loop from first to second-to-last element
        For i As Integer = 1 To col.Count - 1
            ' Get the element
            lvBeingMoved = col.Item(i)
            ' Get its sort property value
            lvInOrder = CallByName(lvBeingMoved, psSortPropertyName, CallType.Get)
            Dim lBeforeIndex As Integer = i
            Dim lvCompareTo As Object
            Dim lbSortBefore As Boolean
            ' Loop from next element to end of collection
            For j As Integer = i + 1 To col.Count
                lvCompareTo = CallByName(col.Item(j), psSortPropertyName, CallType.Get)
                If pbAscending Then
                    lbSortBefore = lvCompareTo.ToString < lvInOrder.ToString
                Else
                    lbSortBefore = lvCompareTo.ToString > lvInOrder.ToString
                End If
                ' Check whether this is the sort position
                If lbSortBefore Then
                    lvInOrder = lvCompareTo
                    lBeforeIndex = j
                End If
                lvCompareTo = Nothing
            Next
            ' If element found to insert before
            If lBeforeIndex <> i Then
                ' Move it NOTE: must keep the same object
                lvCompareTo = col.Item(lBeforeIndex)
                ' Remove followed by Add with Before set to i shifts the items from i down by one,
                ' so nothing is lost. Without a key property the moved item goes back with no key,
                ' so any key it had is dropped. With one, its key is read from that property and
                ' must be unique in the collection, or Add throws.
                col.Remove(lBeforeIndex)
                If lbUseKeyValue Then
                    Dim lsKey As String = CallByName(lvCompareTo, psKeyPropertyName, CallType.Get)
                    col.Add(lvCompareTo, lsKey, i)
                Else
                    ' Create without a key
                    col.Add(lvCompareTo, Before:=i)
                End If
                lvCompareTo = Nothing
            End If
            ' Release reference
            lvBeingMoved = Nothing
        Next i
    End Sub
    ''' <summary>
    ''' Returns the editor text with chord lines removed, ending each kept line with vbNewLine and
    ''' keeping blank lines. Chord lines are those listed in tSong.ChordLines, which getChordLines
    ''' builds only when the song has none yet; a list from an earlier call is reused as it is. A
    ''' "&lt;page break&gt;" line is never dropped, but its marker text is removed at the end,
    ''' leaving an empty line.
    ''' </summary>
    Public Function ExtractLyrics(rtbtxt As RichTextBoxPrintCtrl, tSong As Song) As String
        Dim strtext As String = ""
        Dim i As Integer
        With tSong
            If .ChordLines Is Nothing Then
                Call getChordLines(rtbtxt, tSong)
            End If
            For i = 0 To rtbtxt.Lines.Length - 1
                If rtbtxt.Lines(i).ToString = String.Empty Then
                    strtext += rtbtxt.Lines(i).ToString & vbNewLine
                Else
                    Dim lyricline As Boolean = False
                    If rtbtxt.Lines(i).ToString <> "<page break>" Then
                        ' ChordLines is a 1-based Collection whose items are zero-based editor
                        ' line indexes, so each line's index is compared with the stored items one
                        ' by one.
                        For j As Integer = 1 To .ChordLines.Count
                            If i = CInt(.ChordLines(j)) Then
                                lyricline = True
                                Exit For
                            End If
                        Next

                    End If
                    If Not lyricline Then
                        strtext += rtbtxt.Lines(i).ToString & vbNewLine
                    End If
                End If
            Next
        End With


        If strtext <> "" Then
            ExtractLyrics = Replace(strtext, "<page break>", "")
        Else
            ExtractLyrics = ""
        End If
    End Function
    Public Sub AddInfotoDisplay(rtb As RichTextBoxPrintCtrl, tSong As Song)
        Dim i As Integer = 1
    End Sub
    ''' <summary>
    ''' Swaps the selected playlist entry with the one below it in curPlaylist.SongList; thisPL must
    ''' be the entry at the list box's selected index. Nothing happens with no selection or on the
    ''' last row, and any error during the swap is ignored.
    ''' </summary>
    Public Sub MovePLDown(lb As ListBox, thisPL As PLSong)
        ' Move the selected item in the passed list box
        ' down one position in the list
        If lb.SelectedIndex < 0 OrElse lb.SelectedIndex >= lb.Items.Count - 1 Then
            Exit Sub ' NEVER fail
        End If
        Try
            Dim index As Integer = lb.SelectedIndex

            ' The entry that moves up is rebuilt field by field in a new PLSong, with its capo
            ' key's flat state recomputed from its transpose key, instead of storing the same
            ' object in the new slot.
            Dim nextSong As PLSong = New PLSong
            nextSong = curPlaylist.SongList.Item(index + 1)
            Dim currentSong As New PLSong
            With currentSong
                .Eurokey = nextSong.Details.sLanguage
                .Details = nextSong.Details
                .PLFsize = nextSong.PLFsize
                .PLDisplayText = nextSong.PLDisplayText
                .PLTransVal = nextSong.PLTransVal
                .Title = nextSong.Title
                .PLNotes = nextSong.PLNotes
                .PLDisplayMusic = nextSong.PLDisplayMusic
                .PLDisplayBoth = nextSong.PLDisplayBoth
                .PLdefaultDisplay = nextSong.PLdefaultDisplay
                .PLcurDisplay = nextSong.PLcurDisplay
                .PLCapoKey.CurrentKey = nextSong.PLCapoKey.CurrentKey
                .PLCapoKey.TransposeKey = nextSong.PLCapoKey.TransposeKey
                .PLCapoKey.setflat(.PLCapoKey.TransposeKey)
                .PLCapoKey.chgFlat(.PLCapoKey.TransposeKey)
                .PLDisplayCapoChords = nextSong.PLDisplayCapoChords
                .PLCapoDisplayText = nextSong.PLCapoDisplayText
            End With

            ' thisPL takes the lower slot and the list box text follows it; the rebuilt copy then
            ' fills the selected slot.
            curPlaylist.SongList.Item(index + 1) = thisPL
            lb.Items.Item(index + 1) = thisPL.Title
            curPlaylist.SongList.Item(index) = currentSong
        Catch ex As Exception
            'Just do nothing if the down move fails
        End Try

    End Sub
    ''' <summary>
    ''' Rewrites a chord line so that each chord is written as the original followed by its capo
    ''' chord in brackets. When TransValue is 0 and the transpose key equals the current key, the
    ''' bracket simply repeats the chord, as in "G(G)". Suffixes and a slash bass note are carried
    ''' into both halves, with the bass note transposed on its own. The added length, the capo text
    ''' plus two brackets, is charged to the column balance i.
    ''' </summary>
    Private Function CapoChords(strtext As String, thisKey As SongKey, intpLang As Integer) As String
        Dim i As Integer = 0
        Dim j As Integer = 1
        Dim chchar As String = ""
        Dim chfull As String = ""
        Dim chnew As String = ""
        Dim chPrev As String = ""
        Dim str As String = ""
        Dim chPlural As Boolean = False
        Dim k As Integer = 0
        While j <= strtext.Length

            If j > strtext.Length Then Return str
            chchar = Mid(strtext, j, 1)
            Select Case chchar
                Case " ", "|", ":", "/", "*", "-"

                    If i > 0 Then
                        str += Space(i)
                        i = 0
                    End If
                    If j + 1 <= strtext.Length And i < 0 Then
                        chfull = Mid(strtext, j, 2)
                        Select Case chfull
                            Case "  ", " |", " :", " (", " /", " *", " -"
                                i += 1
                            Case "| ", ": ", "/ ", "* ", "- "
                                i += 1
                                str += chchar
                                j += 1
                            Case Else
                                str += chchar
                        End Select
                    Else
                        str += chchar
                    End If
                Case "(" 'start brackets
                    If i > 0 Then
                        str += Space(i)
                        i = 0
                    End If
                    str += chchar

                    ' Bracketed text is copied through its matching ')' with foundEndBracket, so
                    ' nested brackets stay whole. With no match, it falls back to copying up to
                    ' the next ')'.
                    k = foundEndBracket(j + 1, strtext)
                    If k > j Then
                        str += strtext.Substring(j, k - j)
                        j = k
                    Else
                        While chchar <> ")"
                            j += 1
                            If j > strtext.Length Then Return str
                            chchar = Mid(strtext, j, 1)
                            str += chchar
                        End While
                    End If
                Case Else
                    Dim continuer As Boolean = False
                    Select Case thisKey.keyEuro
                        Case 0
                            If InStr("ABCDEFG", chchar) > 0 Then
                                continuer = True
                            End If
                        Case 1
                            If InStr("ABCDEFGH", chchar) > 0 Then
                                continuer = True
                            End If
                        Case 2
                            If j < strtext.Length Then
                                Select Case Mid(strtext, j, 2)
                                    Case "La", "Si", "Do", "Re", "Ré", "Mi", "Fa"
                                        continuer = True
                                        chchar = Mid(strtext, j, 2)
                                        j += 1
                                    Case "So"
                                        If j + 1 < strtext.Length Then
                                            If Mid(strtext, j, 3) = "Sol" Then
                                                continuer = True
                                                chchar = "Sol"
                                                j += 2
                                            End If
                                        End If
                                End Select
                            End If

                    End Select
                    ' Same root and accidental recognition as TransposedChordLine; what differs is
                    ' that both spellings are kept and joined at the end.
                    If continuer Then
                        chPlural = False
                        chPrev = chchar
                        If j < strtext.Length Then
                            chfull = Mid(strtext, j + 1, 1)
                            Select Case intpLang
                                Case 1
                                    If chfull = "s" Then
                                        ' could be As or Es else no chiff
                                        If chchar = "A" Or chchar = "E" Then
                                            chPrev = chchar & chfull
                                            j += 1
                                        End If
                                    ElseIf j + 1 < strtext.Length Then
                                        chfull = Mid(strtext, j + 1, 2)
                                        If chfull = "is" Or chfull = "es" Then
                                            chPrev = chchar & chfull
                                            j += 2
                                        End If
                                    End If
                                Case Else
                                    If chfull = "b" Or chfull = "#" Then
                                        chPrev = chchar & chfull
                                        j += 1
                                    End If
                            End Select
                        End If

                        If thisKey.TransValue = 0 And thisKey.TransposeKey = thisKey.CurrentKey Then
                            chnew = chPrev
                        Else
                            thisKey.setTransposeChord(chPrev, thisKey.TransValue)
                            chnew = thisKey.TransposeChord
                        End If
                        ' Collects the rest of the chord into both chPrev and chnew until a space,
                        ' bar, colon or the end of the line. Unlike TransposedChordLine, '*' and
                        ' '-' stay inside the chord, and '/' starts a bass note instead of ending
                        ' the chord.
                        While Not chPlural
                            j += 1
                            If j > strtext.Length Then
                                chPlural = True
                                Exit While
                            End If
                            If j + 1 <= strtext.Length And i < 0 Then
                                chfull = Mid(strtext, j, 2)
                                Select Case chfull
                                    Case "  ", " |", " :", " (", " /", " *", " -"
                                        i += 1
                                        chPlural = True
                                        Exit While
                                End Select
                            End If
                            chfull = Mid(strtext, j, 1)
                            Select Case chfull
                                ' After the slash, the bass root is read with the same spelling
                                ' rules as the main root and transposed separately. For example,
                                ' "C/G" becomes "C/G(x/y)", where x and y are the transposed
                                ' roots.
                                Case "/"
                                    'bass note after the slash
                                    chPrev += "/"
                                    chnew += "/"
                                    j += 1
                                    If j <= strtext.Length Then
                                        chfull = Mid(strtext, j, 1)
                                        If j + 1 <= strtext.Length Then
                                            Dim chnext As String = Mid(strtext, j + 1, 1)
                                            Select Case intpLang
                                                Case 1
                                                    If chnext = "s" Then
                                                        If chfull = "A" Or chfull = "E" Then
                                                            chfull += chnext
                                                            j += 1
                                                        End If
                                                    ElseIf j + 2 <= strtext.Length Then
                                                        chnext = Mid(strtext, j + 1, 2)
                                                        If chnext = "is" Or chnext = "es" Then
                                                            chfull += chnext
                                                            j += 2
                                                        End If
                                                    End If
                                                Case 2
                                                    Select Case chfull & chnext
                                                        Case "La", "Si", "Do", "Re", "Ré", "Mi", "Fa"
                                                            j += 1
                                                            chfull += chnext
                                                        Case "So"
                                                            If j + 2 <= strtext.Length Then
                                                                If Mid(strtext, j, 3) = "Sol" Then
                                                                    continuer = True
                                                                    chfull = "Sol"
                                                                    j += 2
                                                                End If
                                                            End If
                                                    End Select
                                                    chnext = Mid(strtext, j + 1, 1)
                                                    If chnext = "b" Or chnext = "#" Then
                                                        chfull += chnext
                                                        j += 1
                                                    End If
                                                Case Else
                                                    If chnext = "b" Or chnext = "#" Then
                                                        chfull += chnext
                                                        j += 1
                                                    End If
                                            End Select
                                        End If
                                    End If
                                    chPrev += chfull
                                    If thisKey.TransValue = 0 And thisKey.TransposeKey = thisKey.CurrentKey Then
                                        chnew += chfull
                                    Else
                                        thisKey.setTransposeChord(chfull, thisKey.TransValue)
                                        chnew += thisKey.TransposeChord
                                    End If
                                Case " ", "|", ":"
                                    chPlural = True
                                Case "("
                                    chPrev += chfull
                                    chnew += chfull
                                    While chfull <> ")"
                                        j += 1
                                        If j > strtext.Length Then
                                            chPlural = True
                                            Exit While
                                        End If
                                        chfull = Mid(strtext, j, 1)
                                        chPrev += chfull
                                        chnew += chfull
                                    End While
                                Case Else
                                    chPrev += chfull
                                    chnew += chfull
                            End Select
                        End While
                        ' The whole original chord, suffix included, is followed by the new chord
                        ' in brackets.
                        str = str & chPrev & "(" & chnew & ")"
                        ' Worked case with no transposition: "G    C" gives "G(G)" and charges -3.
                        ' Three of the four spaces are swallowed, the line becomes "G(G) C(C)",
                        ' and C stays in column 6.
                        i = i - chnew.Length - 2
                        ' The inner loop stopped on the character that ended the chord. Stepping j
                        ' back one makes the outer increment land on that character, so the outer
                        ' loop handles it.
                        j -= 1
                    End If
                    Exit Select
            End Select
            j += 1
        End While
        Return str
    End Function
    ''' <summary>
    ''' Loads the XMP annotation file for the page shown in picV, or clears the viewer's annotations
    ''' when the page has no annotation file. The file name comes from picV.AnnotPath when it is
    ''' set. Otherwise it comes from the song's chord or image annotation table, keyed by the page
    ''' number as text, and a missing key throws and returns without change.
    ''' </summary>
    Public Sub loadAnnotations(picV As imagectl, thisSong As Song)
        Dim xmpPath As String
        ' A viewer with no pages gets no annotations; the message appears only when an image path
        ' had been set.
        If picV.mypb.PageCount = 0 Then
            If picV.ImagePath <> "" Then
                gMsgResult = ShowMessageBox(getAnnotMessage("Page ") & picV.ImagePath & getAnnotMessage(" has failed to display. Check that the file exists."), getLangMessage("Error"), "OK", "")
            End If
            Exit Sub
        End If
        Dim strAnnotString As String = ""
        If picV.AnnotPath = "" Then
            If picV.dispType = DisplayType.Chords Then
                Try
                    strAnnotString = thisSong.chordAnnots(picV.songPageNo.ToString).ToString
                Catch
                    Exit Sub
                End Try
            Else
                Try
                    strAnnotString = thisSong.Images.imageAnnots(picV.songPageNo.ToString).ToString
                Catch ex As Exception
                    Exit Sub
                End Try
            End If
        Else
            strAnnotString = picV.AnnotPath
        End If
        If strAnnotString <> "" Then
            ' Annotation files sit in an Annotations folder under picFolder. A name whose file is
            ' absent is still stored in AnnotPath, but AnnotLoaded is left unset.
            xmpPath = picFolder & "\Annotations\" & strAnnotString
            Try
                If My.Computer.FileSystem.FileExists(xmpPath) Then
                    picV.mypb.LoadAnnotationsFromXMP(xmpPath)
                    picV.AnnotLoaded = True
                End If
                picV.AnnotPath = strAnnotString
            Catch

            End Try
        Else
            If picV.mypb.GetAnnotationCount() > 0 Then
                ' Deleting from the last index down keeps the indexes of the annotations not yet
                ' deleted valid.
                For i As Integer = picV.mypb.GetAnnotationCount() - 1 To 0 Step -1
                    Try
                        picV.mypb.DeleteAnnotation(i)
                    Catch ex As Exception

                    End Try

                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Re-spaces chord lines so each chord sits, by character column, over the lyric character it
    ''' was drawn above. The text is laid out in a hidden, wide, non-wrapping box in a 9-point
    ''' proportional font. For each chord line followed by a lyric line, every chord's pixel X is
    ''' matched to the first lyric character at or beyond it.
    ''' </summary>
    Public Function alignedText(strText As String, intLanguage As Integer) As String
        Dim rtbctl As New RichTextBoxPrintCtrl
        rtbctl.Visible = False
        rtbctl.WordWrap = False
        rtbctl.Width = 5000
        rtbctl.Height = 2000
        ' The box is never shown: its handle is made here so that it lays out the text and gives
        ' character positions.
        Dim hRtb As IntPtr = rtbctl.Handle
        Dim strFinal As String = ""
        rtbctl.Clear()
        Dim prevIsChord As Boolean
        Dim fFamily As New FontFamily("Segoe UI")


        rtbctl.Font = New Font(fFamily, 9)
        rtbctl.SelectionFont = New Font(fFamily, 9, FontStyle.Regular)

        rtbctl.SelectedText = strText
        Dim i, pos1, linelength, pos2, spcnt As Integer
        Dim stchar As String
        Dim strLine1, strLine2 As String
        i = 0
        With rtbctl
            Try
                ' The loop stops before the last line because each chord line looks at the line
                ' below it; the last line is appended unchanged after the loop.
                While i < .Lines.Count - 1
                    If .Lines(i).ToString <> "" Then
                        If IsChordLn(.Lines(i).ToString, intLanguage) Then
                            strLine1 = .Lines(i).ToString
                            'next line lyrics then align
                            If Not IsChordLn(.Lines(i + 1).ToString, intLanguage) Then
                                Dim fstchar As String
                                fstchar = Mid(strLine1, 1, 1)
                                If fstchar = " " Or fstchar = vbNewLine Then
                                    prevIsChord = False
                                Else
                                    prevIsChord = True
                                End If
                                spcnt = 0
                                strLine2 = .Lines(i + 1).ToString
                                Dim strChorddLine As String = ""
                                spcnt = 0

                                ' prevIsChord tells whether the previous character belonged to a
                                ' chord, so only the first character of each chord is repositioned
                                ' and the rest follow it. spcnt counts the spaces passed since the
                                ' last chord.
                                For pos1 = 1 To strLine1.Length
                                    stchar = Mid(strLine1, pos1, 1)
                                    If stchar <> " " And stchar <> vbNewLine Then
                                        If prevIsChord Then
                                            strChorddLine += stchar
                                        Else
                                            prevIsChord = True
                                            ' Once the rebuilt chord line is longer than the lyric
                                            ' line, there is nothing beneath to align to, so the
                                            ' spacing from the source line is kept.
                                            If strChorddLine.Length > strLine2.Length Then
                                                strChorddLine += Space(spcnt) & stchar
                                                spcnt = 0
                                            Else
                                                ' Worked case: a chord drawn at X 120 sits over a
                                                ' lyric line whose 15th character is the first at X
                                                ' 120 or more. With 5 characters already built, it
                                                ' gets 15 - 1 - 5 = 9 spaces and starts in column
                                                ' 15. If the built line already reaches that column,
                                                ' one space keeps the chords apart.
                                                linelength = .GetPositionFromCharIndex(.GetFirstCharIndexFromLine(i) + pos1 - 1).X
                                                For pos2 = 1 To strLine2.Length
                                                    If .GetPositionFromCharIndex(.GetFirstCharIndexFromLine(i + 1) + pos2 - 1).X >= linelength Then
                                                        If pos2 > strChorddLine.Length Then
                                                            spcnt = pos2 - 1 - strChorddLine.Length
                                                        Else
                                                            spcnt = 1
                                                        End If
                                                        strChorddLine += Space(spcnt) & stchar
                                                        spcnt = 0
                                                        Exit For
                                                    End If

                                                Next
                                                ' No lyric character reaches the chord's X, so the
                                                ' spaces counted in the source line are used
                                                ' instead.
                                                If spcnt <> 0 Then
                                                    strChorddLine += Space(spcnt) & stchar
                                                    spcnt = 0
                                                End If
                                            End If
                                        End If
                                    Else
                                        prevIsChord = False
                                        spcnt += 1
                                        If stchar = vbNewLine Then strChorddLine += stchar
                                    End If

                                Next
                                strFinal += strChorddLine
                            End If
                        Else
                            strFinal += .Lines(i).ToString
                        End If
                    Else
                        strFinal += .Lines(i).ToString
                    End If
                    If i < .Lines.Count - 1 Then strFinal += vbNewLine

                    i += 1
                End While
                ' An exception anywhere ends processing, and the text built up to that point is
                ' returned.
                strFinal += .Lines(i).ToString
            Catch ex As Exception

            End Try
        End With
        Return strFinal
    End Function


    ''' <summary>
    ''' True when the form's horizontal DPI is above 96, the value at 100% display scaling.
    ''' </summary>
    Public Function UsingLargeFont(thisForm As Form) As Boolean
        Dim dpi As Single
        Using pareHandle As Graphics = thisForm.CreateGraphics
            dpi = pareHandle.DpiX
        End Using
        If dpi > 96 Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Opens the user's data folder and repeats until it is usable. The folder comes from the
    ''' connection object once curDBase is set, and the database file is copied from the install
    ''' folder if absent. A file of 5000 bytes or fewer counts as not usable. On failure the user
    ''' may pick another folder, which is saved as the new database name before the retry. Declining
    ''' sets gDBnotfound and returns before picFolder, the song collections or the user IDs are set.
    ''' </summary>
    Public Sub initialisedb()
        Dim strmsg As String = "VeldaRa cannot access the database " & CurrentUser.dBaseName & vbNewLine _
            & "It may be temporarily unavailable, in which case you could try again later." & vbNewLine _
            & "Alternatively, do you want to select a different folder for your data storage?" & vbNewLine & vbNewLine _
            & "You must have read/write access to the data folder."

        dbConnections = New dbConClass
        strbasedir = AppDomain.CurrentDomain.BaseDirectory
        Dim blStart As Boolean = False
        While Not blStart
            Try
                dbConnections.curDBase = CurrentUser.dBaseName
                dataPath = dbConnections.curDataPath
                audioFolder = dataPath & "\Audio"
                defpicFolder = dataPath & "\Pics"
                Try
                    ' The install folder's copy of the database seeds a new data folder. The
                    ' sample pictures are copied only when the Pics folder does not yet exist.
                    If Not My.Computer.FileSystem.FileExists(dataPath & "\PM5jubaldb.vdb5") Then
                        My.Computer.FileSystem.CopyFile(strbasedir & "PM5jubaldb.vdb5", dataPath & "\PM5jubaldb.vdb5")
                    End If
                    Dim dbinfo As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(dataPath & "\PM5jubaldb.vdb5")
                    If Not dbinfo Is Nothing Then
                        If dbinfo.Length > 5000 Then
                            If Not My.Computer.FileSystem.DirectoryExists(defpicFolder) Then
                                My.Computer.FileSystem.CreateDirectory(defpicFolder)
                                My.Computer.FileSystem.CopyDirectory(strbasedir & "Samples\Pics", defpicFolder)
                            End If
                            blStart = True
                        End If
                    End If
                Catch ex As Exception
                    blStart = False
                End Try

                If blStart = True Then
                    Try
                        ' Sets the DataDirectory value that ADO.NET substitutes for
                        ' "|DataDirectory|" in connection strings, so they resolve to this data
                        ' folder.
                        AppDomain.CurrentDomain.SetData("DataDirectory", dbConnections.curDataPath)
                        blStart = True
                    Catch ex As Exception
                        blStart = False
                    End Try
                End If
            Catch ex As Exception
                blStart = False
            End Try
            If Not blStart Then

                ' The custom box returns Cancel for its second button, so the "No" answer ends the
                ' attempt.
                If ShowMessageBox(strmsg & vbNewLine & getLangMessage("Select alternative location?"), getLangMessage("Select location"), getLangString("Yes"), getLangString("No")) = Windows.Forms.DialogResult.Cancel Then
                    gDBnotfound = True
                    Exit Sub
                Else
                    ' Choosing no folder ends the process at once with End, without the usual form
                    ' closing.
                    dataPath = OtherDefaultDB()
                    If dataPath = "" Then
                        End
                    Else
                        CurrentUser.dBaseName = dataPath & "\PM5jubaldb.vdb5"
                        CurrentUser.SaveDBaseName()
                    End If
                End If
            End If
        End While
        picFolder = dbConnections.curDataPath & "\Pics"
        curSongs = New Collection
        curStatsSongs = New Collection
        setLibraries()
        ' CreateColumns receives the user's GUID. On success the IDs it found are copied to
        ' CurrentUser; otherwise both IDs are set to zero.
        If dbConnections.CreateColumns(CurrentUser.userGUID) Then
            CurrentUser.userID = dbConnections.userID
            CurrentUser.UserPartID = dbConnections.userPartID
        Else
            CurrentUser.userID = 0
            CurrentUser.UserPartID = 0
        End If
    End Sub
    ''' <summary>
    ''' Asks whether to move the data store. On Yes it points CurrentUser and the connection at the
    ''' chosen folder, seeds the database file and sample pictures when absent, and resets the
    ''' folder globals and song collections as initialisedb does. No requests application exit and
    ''' returns False, and choosing no folder ends the process. Any error after that is shown and
    ''' returns False.
    ''' </summary>
    Public Function changedb() As Boolean
        Dim strmsg As String = "VeldaRa cannot access the database " & CurrentUser.dBaseName & vbNewLine _
            & "It may be temporarily unavailable, in which case you could try again later." & vbNewLine _
            & "Alternatively, do you want to select a different folder for your data storage?" & vbNewLine & vbNewLine _
            & "You must have read/write access to the data folder." & vbNewLine & "If you choose No, VeldaRa will then close."
        If ShowMessageBox(strmsg, getLangString("Select alternative location"), "Yes", "No") = Windows.Forms.DialogResult.Cancel Then
            Try
                Application.Exit()
            Catch ex As Exception
                End
            End Try
            Return False
        End If
        dataPath = OtherDefaultDB()
        If dataPath = "" Then
            'DB not found
            ShowMessageBox("You have chosen to keep the location " & dbConnections.curDataPath & vbNewLine & "VeldaRa will now close - try again later.", getLangMessage("Close VeldaRa"), "OK", "")
            End
        End If
        Try
            CurrentUser.dBaseName = dataPath & "\PM5jubaldb.vdb5"
            CurrentUser.SaveDBaseName()
            dbConnections.curDBase = CurrentUser.dBaseName
            dataPath = dbConnections.curDataPath
            audioFolder = dataPath & "\Audio"
            defpicFolder = dataPath & "\Pics"
            If Not My.Computer.FileSystem.FileExists(dataPath & "\PM5jubaldb.vdb5") Then
                My.Computer.FileSystem.CopyFile(strbasedir & "PM5jubaldb.vdb5", dataPath & "\PM5jubaldb.vdb5")
            End If
            If Not My.Computer.FileSystem.DirectoryExists(defpicFolder) Then
                My.Computer.FileSystem.CreateDirectory(defpicFolder)
                My.Computer.FileSystem.CopyDirectory(strbasedir & "Samples\Pics", defpicFolder)
            End If
            AppDomain.CurrentDomain.SetData("DataDirectory", dbConnections.curDataPath)
            picFolder = dbConnections.curDataPath & "\Pics"
            curSongs = New Collection
            curStatsSongs = New Collection
            Return True
        Catch ex As Exception
            ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Returns the folder picked in a browser that allows new folders, or empty text on cancel or
    ''' error.
    ''' </summary>
    Private Function OtherDefaultDB() As String
        Dim browseFolder As New FolderBrowserDialog
        OtherDefaultDB = ""
        Try
            With browseFolder
                .Description = getLangMessage("Browse for folder")
                .ShowNewFolderButton = True
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    Try
                        OtherDefaultDB = .SelectedPath
                        Exit Function
                    Catch ex As Exception
                        OtherDefaultDB = ""
                        Exit Function
                    End Try
                Else
                    OtherDefaultDB = ""
                End If

            End With
        Catch exc As Exception
            OtherDefaultDB = ""
        End Try


    End Function
    ''' <summary>
    ''' Returns a SQL condition limiting songs to the current library's SongBook entries. Single
    ''' quotes are doubled, so a name such as Kid's Songs becomes 'Kid''s Songs'. The all-songs
    ''' library names in the three interface languages return no condition.
    ''' </summary>
    Public Function LibraryFilter() As String
        Dim strbook As String = CurrentUser.currentLibrary
        Select Case strbook
            Case "All Songs", "Tous les chants", "Alle Songs"
                Return ""
            Case Else

                Return "SongID in(select SongID from SongBook where BookName = '" & Replace(CurrentUser.currentLibrary, "'", "''") & "')"
        End Select
    End Function
    Public Sub clearCheckedItems(lblist As CheckedListBox)


    End Sub
    ''' <summary>
    ''' Maps a French or German root with its accidental to the English spelling, for example "Sib"
    ''' to "Bb" and "Fis" to "F#". English names and anything not listed come back unchanged.
    ''' Suffixes are not handled, so "Lam" is returned as it is.
    ''' </summary>
    Public Function getEnglishChord(strch As String)
        Select Case strch
            Case "A", "Ab", "A#", "B", "Bb", "C", "C#", "D", "Db", "D#", "E", "Eb", "F", "F#", "G", "Gb", "G#"
                Return strch
            Case "La"
                Return "A"
            Case "Lab", "As"
                Return "Ab"
            Case "La#", "Ais"
                Return "A#"
            Case "Si", "H"
                Return "B"
            Case "Sib"
                Return "Bb"
            Case "Do"
                Return "C"
            Case "Do#", "Cis"
                Return "C#"
            Case "Ré", "Re"
                Return "D"
            Case "Réb", "Reb", "Des"
                Return "Db"
            Case "Ré#", "Re#", "Dis"
                Return "D#"
            Case "Mi"
                Return "E"
            Case "Mib", "Es"
                Return "Eb"
            Case "Fa"
                Return "F"
            Case "Fa#", "Fis"
                Return "F#"
            Case "Sol"
                Return "G"
            Case "Solb", "Ges"
                Return "Gb"
            Case "Sol#", "Gis"
                Return "G#"
            Case Else
                Return strch
        End Select
    End Function
    ''' <summary>
    ''' Rebuilds the song's main and capo keys for CurrentUser.EuroInd. All the old key fields are
    ''' read first, because the assignments below replace both key objects. The values are then
    ''' written back, most of them passed through validKey. Any error is swallowed, which can leave
    ''' a new key only partly filled.
    ''' </summary>
    Public Sub changeLangKeys(thisSong As Song)
        Dim chord0 As New SongKey
        Dim chord As New SongKey
        Try
            With thisSong
                Dim strecur As String = .SongKey.CurrentKey
                Dim strcureuro As String = .SongKey.OriginalEnharmonic
                Dim bcurMinor As Boolean = .SongKey.Minor
                Dim strorigkey As String = .SongKey.OriginalKey
                Dim bcurflat As Boolean = .SongKey.originalkeyFlat
                Dim icurtransval As Integer = .SongKey.TransValue
                Dim scurtranskey As String = .SongKey.TransposeKey
                Dim bcurMinor_c As Boolean = .CapoKey.Minor
                Dim strecur_c As String = .CapoKey.CurrentKey
                Dim strtransposemajor_c As String = .CapoKey.TransposeKey
                .SongKey = New SongKey(CurrentUser.EuroInd) 'change to new language
                .SongKey.CurrentKey = .SongKey.validKey(strecur)
                .SongKey.Minor = bcurMinor
                .SongKey.OriginalEnharmonic = .SongKey.validKey(strcureuro)
                .SongKey.OriginalKey = .SongKey.validKey(strorigkey)
                .SongKey.originalkeyFlat = .SongKey.validKey(bcurflat)
                .SongKey.keyFlat = bcurflat
                .SongKey.TransValue = icurtransval
                .SongKey.TransposeKey = scurtranskey
                .SongKey.chgFlat(.SongKey.CurrentKey)
                .CapoKey = New SongKey(CurrentUser.EuroInd)
                .CapoKey.Minor = bcurMinor_c
                .CapoKey.CurrentKey = strecur_c
                .CapoKey.TransposeKey = .SongKey.validKey(strtransposemajor_c)
                .CapoKey.chgFlat(.CapoKey.TransposeKey)
            End With
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Shows the shared default instance of frmMessageBox modally and topmost, with the given text,
    ''' title and button captions, and returns its DialogResult. A blank cancel caption hides the
    ''' second button. The database routines treat a Cancel result as the answer No.
    ''' </summary>
    Public Function ShowMessageBox(ByVal strMessage As String, _
            ByVal strTitle As String, _
            ByVal strOkText As String, _
            ByVal strCancelText As String) As DialogResult

        Dim thisMsgBox As frmMessageBox = My.Forms.frmMessageBox
        thisMsgBox.TopMost = True
        thisMsgBox.tbMessage.Text = strMessage
        thisMsgBox.Text = strTitle
        thisMsgBox.OK_Button.Text = strOkText
        thisMsgBox.Cancel_Button.Text = strCancelText
        If strCancelText = "" Then
            thisMsgBox.Cancel_Button.Visible = False
        Else
            thisMsgBox.Cancel_Button.Visible = True
        End If
        thisMsgBox.ShowDialog()

        Return thisMsgBox.DialogResult
    End Function
    ''' <summary>
    ''' Converts a key or chord root between spellings, coded 0 English, 1 German, 2 French. English
    ''' to German maps whole names, such as "B" to "H", "Bb" to "B" and "Eb" to "Es". English to
    ''' French swaps the first letter for its syllable and keeps the rest, so "C#" becomes "Do#" and
    ''' "Bbm" becomes "Sibm". Names not listed, and same-language calls, return the input.
    ''' </summary>
    Public Function translatedKey(strkey As String, intcurLang As Integer, intprevlang As Integer) As String
        Select Case intprevlang
            Case 0 'English
                If intcurLang = 1 Then 'German
                    Select Case strkey
                        Case "A", "C", "D", "E", "F", "G"
                            Return strkey
                        Case "B"
                            Return "H"
                        Case "Ab"
                            Return "As"
                        Case "Bb"
                            Return "B"
                        Case "Db"
                            Return "Des"
                        Case "Eb"
                            Return "Es"
                        Case "Gb"
                            Return "Ges"
                        Case "A#"
                            Return "Ais"
                        Case "C#"
                            Return "Cis"
                        Case "D#"
                            Return "Dis"
                        Case "F#"
                            Return "Fis"
                        Case "G#"
                            Return "Gis"
                        Case Else
                            Return strkey
                    End Select
                ElseIf intcurLang = 2 Then 'French
                    Dim strCh As String = Mid(strkey, 1, 1)
                    Select Case strCh
                        Case "A"
                            Return "La" & Mid(strkey, 2)
                        Case "B"
                            Return "Si" & Mid(strkey, 2)
                        Case "C"
                            Return "Do" & Mid(strkey, 2)
                        Case "D"
                            Return "Ré" & Mid(strkey, 2)
                        Case "E"
                            Return "Mi" & Mid(strkey, 2)
                        Case "F"
                            Return "Fa" & Mid(strkey, 2)
                        Case "G"
                            Return "Sol" & Mid(strkey, 2)
                        Case Else
                            Return strkey
                    End Select
                Else
                    Return strkey
                End If
            Case 1 'German
                If intcurLang = 0 Then 'English
                    Select Case strkey
                        Case "A", "C", "D", "E", "F", "G"
                            Return strkey
                        Case "H"
                            Return "B"
                        Case "As"
                            Return "Ab"
                        Case "B"
                            Return "Bb"
                        Case "Des"
                            Return "Db"
                        Case "Es"
                            Return "Eb"
                        Case "Ges"
                            Return "Gb"
                        Case "Ais"
                            Return "A#"
                        Case "Cis"
                            Return "C#"
                        Case "Dis"
                            Return "D#"
                        Case "Fis"
                            Return "F#"
                        Case "Gis"
                            Return "G#"
                        Case Else
                            Return strkey
                    End Select
                ElseIf intcurLang = 2 Then 'French
                    Select Case strkey
                        Case "A"
                            Return "La"
                        Case "C"
                            Return "Do"
                        Case "D"
                            Return "Ré"
                        Case "E"
                            Return "Mi"
                        Case "F"
                            Return "Fa"
                        Case "G"
                            Return "Sol"
                        Case "H"
                            Return "Si"
                        Case "As"
                            Return "Lab"
                        Case "B"
                            Return "Sib"
                        Case "Des"
                            Return "Réb"
                        Case "Es"
                            Return "Mib"
                        Case "Ges"
                            Return "Solb"
                        Case "Ais"
                            Return "La#"
                        Case "Cis"
                            Return "Do#"
                        Case "Dis"
                            Return "Ré#"
                        Case "Fis"
                            Return "Fa#"
                        Case "Gis"
                            Return "Sol#"
                        Case Else
                            Return strkey
                    End Select
                Else
                    Return strkey
                End If
            Case 2 'French
                ' French natural roots become the same letters in English and German, so they are
                ' handled once before the language-specific names.
                If intcurLang = 0 Or intcurLang = 1 Then
                    Select Case strkey
                        Case "La"
                            Return "A"
                        Case "Do"
                            Return "C"
                        Case "Ré", "Re"
                            Return "D"
                        Case "Mi"
                            Return "E"
                        Case "Fa"
                            Return "F"
                        Case "Sol"
                            Return "G"
                    End Select
                    If intcurLang = 0 Then 'English
                        Select Case strkey
                            Case "Si"
                                Return "B"
                            Case "Lab"
                                Return "Ab"
                            Case "La#"
                                Return "A#"
                            Case "Sib"
                                Return "Bb"
                            Case "Do#"
                                Return "C#"
                            Case "Réb", "Reb"
                                Return "Db"
                            Case "Ré#", "Re#"
                                Return "D#"
                            Case "Mib"
                                Return "Eb"
                            Case "Fa#"
                                Return "F#"
                            Case "Solb"
                                Return "Gb"
                            Case "Sol#"
                                Return "G#"
                            Case Else
                                Return strkey
                        End Select
                    ElseIf intcurLang = 1 Then 'German
                        Select Case strkey
                            Case "Si"
                                Return "H"
                            Case "Lab"
                                Return "As"
                            Case "La#"
                                Return "Ais"
                            Case "Sib"
                                Return "B"
                            Case "Do#"
                                Return "Cis"
                            Case "Réb", "Reb"
                                Return "Des"
                            Case "Ré#", "Re#"
                                Return "Dis"
                            Case "Mib"
                                Return "Es"
                            Case "Fa#"
                                Return "Fis"
                            Case "Solb"
                                Return "Ges"
                            Case "Sol#"
                                Return "Gis"
                            Case Else
                                Return strkey
                        End Select
                    End If
                Else
                    Return strkey
                End If
            Case Else
                Return strkey
        End Select
        Return strkey
    End Function
    ''' <summary>
    ''' Rewrites a chord line from the intPrevLang spelling to intcurLang using translatedKey, with
    ''' the same column balance as TransposedChordLine. For example, English to German "Bb  C" turns
    ''' "Bb" into "B", setting i to 1. The owed space is added at the next separator, so the line
    ''' reads "B   C" with C still in column 5.
    ''' </summary>
    Public Function TranslatedChordLine(strText As String, intcurLang As Integer, intPrevLang As Integer) As String
        Dim i As Integer = 0
        Dim j As Integer = 1
        Dim chchar As String = ""
        Dim chfull As String = ""
        Dim chPrev As String = ""
        Dim str As String = ""
        While j <= strText.Length

            If j > strText.Length Then Return str
            chchar = Mid(strText, j, 1)
            Select Case chchar
                Case " ", "|", ":", "/", "*", "-"

                    If i > 0 Then
                        str += Space(i)
                        i = 0
                    End If
                    If j + 1 <= strText.Length And i < 0 Then
                        chfull = Mid(strText, j, 2)
                        Select Case chfull
                            Case "  ", " |", " :", " (", " /", " *", " -"
                                i += 1
                            Case "| ", ": ", "/ ", "* ", "- "
                                i += 1
                                str += chchar
                                j += 1
                            Case Else
                                str += chchar
                        End Select
                    Else
                        str += chchar
                    End If
                Case "(" 'start brackets
                    If i > 0 Then
                        str += Space(i)
                        i = 0
                    End If
                    str += chchar
                    While chchar <> ")"
                        j += 1
                        If j > strText.Length Then Return str
                        chchar = Mid(strText, j, 1)
                        str += chchar
                        If chchar = ")" Then
                            Exit While
                        End If
                    End While
                    Exit Select
                Case Else
                    Dim continuer As Boolean = False
                    ' Roots are detected in the previous language, because the text is still in
                    ' that spelling.
                    Select Case intPrevLang
                        Case 0
                            If InStr("ABCDEFG", chchar) > 0 Then
                                continuer = True
                            End If
                        Case 1
                            If InStr("ABCDEFGH", chchar) > 0 Then
                                continuer = True
                            End If
                        Case 2
                            If j < strText.Length Then
                                Select Case Mid(strText, j, 2)
                                    Case "La", "Si", "Do", "Re", "Ré", "Mi", "Fa"
                                        continuer = True
                                        chchar = Mid(strText, j, 2)
                                        j += 1
                                    Case "So"
                                        If j + 1 < strText.Length Then
                                            If Mid(strText, j, 3) = "Sol" Then
                                                continuer = True
                                                chchar = "Sol"
                                                j += 2
                                            End If
                                        End If
                                End Select
                            End If

                    End Select
                    If continuer Then
                        chPrev = chchar
                        If j < strText.Length Then
                            chfull = Mid(strText, j + 1, 1)
                            Select Case intPrevLang
                                Case 1
                                    If chfull = "s" Then
                                        ' could be As or Es else no chiff
                                        If chchar = "A" Or chchar = "E" Then
                                            chPrev = chchar & chfull
                                            j += 1
                                        End If
                                    ElseIf j + 1 < strText.Length Then
                                        chfull = Mid(strText, j + 1, 2)
                                        If chfull = "is" Or chfull = "es" Then
                                            chPrev = chchar & chfull
                                            j += 2
                                        End If
                                    End If
                                Case Else
                                    If chfull = "b" Or chfull = "#" Then
                                        chPrev = chchar & chfull
                                        j += 1
                                    End If
                            End Select
                        End If

                        Dim chnew As String = translatedKey(chPrev, intcurLang, intPrevLang)
                        str += chnew
                        ' German to English "B  C" works the other way: "Bb" is one character
                        ' longer, so i is -1, the first of the two spaces is dropped and the
                        ' result is "Bb C".
                        i += chPrev.Length - chnew.Length
                        While True
                            j += 1
                            If j > strText.Length Then Return str
                            If j + 1 <= strText.Length And i < 0 Then
                                chfull = Mid(strText, j, 2)
                                Select Case chfull
                                    Case "  ", " |", " :", " (", " /", " *", " -"
                                        i += 1
                                        Exit While
                                End Select
                            End If
                            chfull = Mid(strText, j, 1)
                            Select Case chfull
                                Case "/"
                                    str += chfull
                                    Exit While
                                Case " ", "|", ":", "*", "-"
                                    j -= 1
                                    Exit While
                                Case "("
                                    str += chfull
                                    While chfull <> ")"
                                        j += 1
                                        If j > strText.Length Then Return str
                                        chfull = Mid(strText, j, 1)
                                        str += chfull
                                    End While
                                Case Else
                                    str += chfull
                            End Select
                        End While

                    End If
                    Exit Select
            End Select
            j += 1
        End While
        Return str
    End Function
    ''' <summary>
    ''' Formats each line like ParseText at size fsize. Lines that are chord lines in the previous
    ''' language are given the chord colour and replaced by their translation. Each pass rereads the
    ''' line by index, so a translated line of a different length does not misplace the lines after
    ''' it.
    ''' </summary>
    Public Sub ParseandTranslateText(rtbctl As RichTextBoxPrintCtrl, fsize As Single, intCurLang As Integer, intPrevLang As Integer)
        Dim i As Integer = 0

        With rtbctl
            Try
                For i = 0 To .Lines.Length - 1
                    .SelectionStart = .GetFirstCharIndexFromLine(i)
                    .SelectionLength = .Lines(i).Length
                    If .SelectionLength = 0 Then .SelectionLength = 1
                    If rtbctl.SelectionFont Is Nothing Then
                        rtbctl.SelectionFont = New Font(ff, fsize, CurrentUser.fstyle)
                    ElseIf rtbctl.SelectionFont.Italic Then
                        rtbctl.SelectionFont = New Font(ff, fsize, CurrentUser.fstyle Or FontStyle.Italic)
                    Else
                        rtbctl.SelectionFont = New Font(ff, fsize, CurrentUser.fstyle)
                    End If
                    If IsChordLn(.Lines(i), intPrevLang) Then
                        rtbctl.SelectionColor = CurrentUser.userRTFColour.ChordCol
                        rtbctl.SelectedText = TranslatedChordLine(.Lines(i), intCurLang, intPrevLang)
                    Else
                        rtbctl.SelectionColor = CurrentUser.userRTFColour.Textcol
                    End If
                Next

                .SelectionStart = 0
                .SelectionLength = 0
            Catch

            End Try

        End With

    End Sub
    ''' <summary>
    ''' Round-trips RTF through a temporary RichTextBox and returns the RTF the control produces for
    ''' it; input the control rejects as RTF throws from the Rtf setter.
    ''' </summary>
    Public Function ConverttoRtf(input As String) As String
        Dim rtfstr As String = String.Empty
        Using rtb As New RichTextBox()
            rtb.WordWrap = False
            rtb.Rtf = input
            rtfstr = rtb.Rtf
        End Using
        Return rtfstr
    End Function
    ''' <summary>
    ''' Returns the plain text of RTF input through the same temporary-control round trip.
    ''' </summary>
    Public Function ConvertRtfToText(input As String) As String
        Dim rtfstr As String = String.Empty
        Using rtb As New RichTextBox()
            rtb.WordWrap = False
            rtb.Rtf = input
            rtfstr = rtb.Text
        End Using
        Return rtfstr
    End Function
    ''' <summary>
    ''' bVal picks the control background colour; otherwise the button takes the main background
    ''' colour. The text colour is the same either way.
    ''' </summary>
    Public Sub btnscolour(btn As Button, bVal As Boolean)
        If bVal Then
            btn.ForeColor = CurrentUser.controlForeColour
            btn.BackColor = CurrentUser.controlBackColour
        Else
            btn.ForeColor = CurrentUser.controlForeColour
            btn.BackColor = CurrentUser.mainBackColour
        End If
    End Sub

    ''' <summary>
    ''' Opens a clicked link with the shell's default handler; failures are ignored.
    ''' </summary>
    Public Sub rtbLink_Clicked(sender As Object, e As System.Windows.Forms.LinkClickedEventArgs)
        Try
            System.Diagnostics.Process.Start(e.LinkText)
        Catch

        End Try

    End Sub
    ''' <summary>
    ''' Pings the address stored under the ConnectionCheck application setting. A missing setting, a
    ''' malformed address or a failed ping all give False.
    ''' </summary>
    Public Function IsConnected() As Boolean
        Try
            Dim na As Boolean = My.Computer.Network.Ping(New Uri(System.Configuration.ConfigurationManager.AppSettings("ConnectionCheck")))
            Return na
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Runs a web-service call made on the UI thread without the thread's synchronization context:
    ''' Mono's HttpWebRequest hands part of the call to the caller's context, which the UI thread,
    ''' blocked in the call, never runs, so the call waited out the binding's timeout unanswered.
    ''' </summary>
    Public Function WebCall(Of T)(serviceCall As Func(Of T)) As T
        Dim uiContext = Threading.SynchronizationContext.Current
        Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
        Try
            Return serviceCall()
        Finally
            ' Restored in Finally, so the UI thread gets its context back even when the call
            ' throws.
            Threading.SynchronizationContext.SetSynchronizationContext(uiContext)
        End Try
    End Function
    ''' <summary>
    ''' Opens a web address through the shell; on failure the user sees the error text instead.
    ''' </summary>
    Public Sub PMSoftwareLink(strurl As String)
        Try
            System.Diagnostics.Process.Start(strurl)
        Catch exc As Exception
            ShowMessageBox(getLangWebMsg("Cannot open web page. Make sure you are connected to the internet.") & vbCr & getLangMessage("Error: ") & exc.Message, getLangWebMsg("Cannot open web page"), "OK", "")
        End Try
    End Sub
    ''' <summary>
    ''' Themes a table layout and its direct children. Each child gets the font from
    ''' My.Settings.fontctl at ctlFontsize times dblMult, plus the control text colour. Buttons,
    ''' list boxes, text boxes, rich text boxes and combo boxes also get the control background,
    ''' while other children keep their own background.
    ''' </summary>
    Public Sub settablelayout(tlp As TableLayoutPanel, dblMult As Double)
        tlp.BackColor = CurrentUser.mainBackColour

        For Each ctl As Control In tlp.Controls
            ctl.Font = New Font(My.Settings.fontctl.FontFamily, CSng(CurrentUser.ctlFontsize * dblMult), FontStyle.Regular)
            ctl.ForeColor = CurrentUser.controlForeColour
            If TypeOf ctl Is Button Or TypeOf ctl Is ListBox Or TypeOf ctl Is RichTextBox Or TypeOf ctl Is TextBox Or TypeOf ctl Is RichTextBoxPrintCtrl Or TypeOf ctl Is ComboBox Then ctl.BackColor = CurrentUser.controlBackColour
        Next
    End Sub
    ''' <summary>
    ''' Themes a toolstrip's items with the user's font size and colours; buttons and combo boxes
    ''' also get the control background.
    ''' </summary>
    Public Sub settoolstrip(ts As ToolStrip)
        ts.BackColor = CurrentUser.mainBackColour
        For Each ctl2 As ToolStripItem In ts.Items
            ctl2.Font = New Font(My.Settings.fontctl.FontFamily, CurrentUser.ctlFontsize, FontStyle.Regular)
            ctl2.ForeColor = CurrentUser.controlForeColour
            If TypeOf ctl2 Is ToolStripButton Or TypeOf ctl2 Is ToolStripComboBox Then ctl2.BackColor = CurrentUser.controlBackColour
            If TypeOf ctl2 Is ToolStripComboBox Then
                ctl2.Font = New Font(My.Settings.fontctl.FontFamily, CurrentUser.ctlFontsize, FontStyle.Regular)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sets only the font on a toolstrip's items, leaving their colours alone.
    ''' </summary>
    Public Sub setWhitetoolstrip(ts As ToolStrip)

        For Each ctl2 As ToolStripItem In ts.Items
            ctl2.Font = New Font(My.Settings.fontctl.FontFamily, CurrentUser.ctlFontsize, FontStyle.Regular)
        Next
    End Sub
    ''' <summary>
    ''' Colours a menu item or drop-down button and recurses through the drop-down items of menu
    ''' items and drop-down buttons. ctl is late-bound, so whatever is passed must expose ForeColor
    ''' and BackColor.
    ''' </summary>
    Public Sub setDropDowns(ctl As Object)

        ctl.ForeColor = CurrentUser.controlForeColour
        ctl.BackColor = CurrentUser.controlBackColour
        Dim thisItem As ToolStripMenuItem
        If TypeOf (ctl) Is ToolStripMenuItem Then
            thisItem = CType(ctl, ToolStripMenuItem)
            If thisItem.HasDropDownItems Then
                For Each ddCtl As ToolStripItem In thisItem.DropDownItems
                    setDropDowns(ddCtl)
                Next
            End If
            thisItem = Nothing
        End If
        Dim thisDDCtl As ToolStripDropDownButton
        If TypeOf (ctl) Is ToolStripDropDownButton Then
            thisDDCtl = CType(ctl, ToolStripDropDownButton)
            If thisDDCtl.HasDropDownItems Then
                For Each ddCtl As ToolStripItem In thisDDCtl.DropDownItems
                    setDropDowns(ddCtl)
                Next

            End If
            thisDDCtl = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Themes a flow panel and its direct children; only buttons, list boxes and text boxes get the
    ''' control background.
    ''' </summary>
    Public Sub setFlowPanel(flp As FlowLayoutPanel)
        flp.BackColor = CurrentUser.mainBackColour

        For Each ctl As Control In flp.Controls
            ctl.Font = New Font(My.Settings.fontctl.FontFamily, CurrentUser.ctlFontsize, FontStyle.Regular)
            ctl.ForeColor = CurrentUser.controlForeColour
            If TypeOf ctl Is Button Or TypeOf ctl Is ListBox Or TypeOf ctl Is TextBox Then
                ctl.BackColor = CurrentUser.controlBackColour
            End If

        Next
    End Sub
    ''' <summary>
    ''' Themes a context menu, forcing its menu items to text-only display with the control colours;
    ''' separators and other item types keep their own colours.
    ''' </summary>
    Public Sub setmenu(mnu As ContextMenuStrip)
        mnu.BackColor = CurrentUser.mainBackColour
        mnu.Font = New Font(My.Settings.fontctl.FontFamily, CurrentUser.ctlFontsize, FontStyle.Regular)
        For Each Item In mnu.Items
            If TypeOf Item Is ToolStripMenuItem Then
                Dim menuitem As ToolStripMenuItem = DirectCast(Item, ToolStripMenuItem)
                menuitem.DisplayStyle = ToolStripItemDisplayStyle.Text
                menuitem.ForeColor = CurrentUser.controlForeColour
                menuitem.BackColor = CurrentUser.controlBackColour

            End If
        Next
    End Sub
    Public Sub setButton(btn As Button)
        btn.Font = New Font(My.Settings.fontctl.FontFamily, CurrentUser.ctlFontsize, FontStyle.Regular)
        btn.ForeColor = CurrentUser.controlForeColour

        btn.BackColor = CurrentUser.controlBackColour
    End Sub
    ''' <summary>
    ''' Same theming as setFlowPanel, applied to a plain panel's direct children.
    ''' </summary>
    Public Sub setPanel(pnl As Panel)
        pnl.BackColor = CurrentUser.mainBackColour

        For Each ctl As Control In pnl.Controls
            ctl.Font = New Font(My.Settings.fontctl.FontFamily, CurrentUser.ctlFontsize, FontStyle.Regular)
            ctl.ForeColor = CurrentUser.controlForeColour
            If TypeOf ctl Is Button Or TypeOf ctl Is ListBox Or TypeOf ctl Is TextBox Then
                ctl.BackColor = CurrentUser.controlBackColour
            End If
        Next
    End Sub
    ''' <summary>
    ''' The relative path is resolved against the process's current directory, which need not be the
    ''' install folder.
    ''' </summary>
    Public Sub openPDFhelp()

        'called from the Help screen
        'open the PDF help file
        Try
            System.Diagnostics.Process.Start("Resources\PDFInstructionsPMAF.pdf")
        Catch exc As Exception
            ShowMessageBox(exc.Message, "Cannot open help file, make sure you have Adobe reader or similar on your computer", "OK", "")
        End Try


    End Sub


    ''' <summary>
    ''' Split the lines from the current editor and parse rtf text
    ''' </summary> 
    ''' <returns>
    ''' True if the lines were split
    ''' </returns>
    ''' <param name="rtbctl">
    ''' The editor on which to operate.
    ''' </param>
    ''' <param name="intlinestart">
    ''' The line number in the text of the original lyric line start.
    ''' </param>
    ''' <param name="intsplitpoint">
    ''' The character number from rtbctl.SelectionStart where the split occurs.
    ''' </param>
    ''' <param name="thisfsize">
    ''' The current font size.
    ''' </param>
    ''' <param name="plang">
    ''' The current language setting
    ''' </param>
Public Function SplitEditorLines(rtbctl As System.Windows.Forms.RichTextBox, intlinestart As Integer, intsplitpoint As Integer, thisfsize As Single, plang As Integer) As Boolean
    ' Holds four lines in order: the chord and lyric lines that stay, then the chord and lyric
    ' lines that move into a new pair below.
    Dim newlines As New System.Collections.Generic.List(Of songlines)
    Dim strTopLineIT As Boolean = False
    Dim strBottString As Boolean = False
    Dim strline0 As String = ""
    Dim strline1 As String = ""
    Dim boldOnSecond As Boolean = False
    Dim intNewLineStart As Integer = 0
    Dim intSaveSplitPoint As Integer = intsplitpoint
    ' The editor's RTF is copied into a hidden, non-wrapping box, so lines can be read and rebuilt
    ' without touching the editor until the final replacement.
    Dim pnRtfBox As New RichTextBoxPrintCtrl
    With pnRtfBox
        .Visible = False
        .WordWrap = False
        .Width = 5000
        .Height = 2000
        .Rtf = rtbctl.Rtf
    End With

    Dim newline0, newline1 As String
    With pnRtfBox
        strline0 = RTrim(.Lines(intlinestart))
        ' The caret's line decides the pair: a chord line pairs with the lyric line below it, and
        ' a lyric line with the chord line above it. A missing, blank or "<page break>" partner,
        ' or two chord lines or two lyric lines, means no split and returns False.
        If IsChordLn(strline0, plang) Then
            If .Lines.Count > intlinestart + 1 Then
                strline1 = RTrim(.Lines(intlinestart + 1))
                If Trim(strline1) = "" Then Return False
                If Trim(strline1).ToLower = "<page break>" Then Return False
                If Not IsChordLn(strline1, plang) Then
                    strBottString = True
                    intNewLineStart = intlinestart
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Else
            If intlinestart > 0 Then
                strline1 = strline0
                strline0 = RTrim(.Lines(intlinestart - 1))
                If Trim(strline0) = "" Then Return False
                If Trim(strline0).ToLower = "<page break>" Then Return False
                If IsChordLn(strline0, plang) Then
                    strBottString = False
                    intNewLineStart = intlinestart - 1
                Else
                    Return False
                End If
            Else
                Return False
            End If
        End If

        ' Italics are recorded for each of the two lines so they can be restored after the
        ' rebuild; a mixed-font selection gives Nothing and counts as not italic.
        .SelectionStart = .GetFirstCharIndexFromLine(intNewLineStart)
        .SelectionLength = .Lines(intNewLineStart).Length
        If .SelectionFont Is Nothing Then
        ElseIf .SelectionFont.Italic Then
            strTopLineIT = True
        End If
        .SelectionStart = .GetFirstCharIndexFromLine(intNewLineStart + 1)
        .SelectionLength = .Lines(intNewLineStart + 1).Length
        If .SelectionFont Is Nothing Then
        ElseIf .SelectionFont.Italic Then
            boldOnSecond = True
        End If
    End With

    newlines.Add(New songlines() With {.IsChordLine = True, .IsItalic = strTopLineIT, .LineText = strline0})
    newlines.Add(New songlines() With {.IsChordLine = False, .IsItalic = boldOnSecond, .LineText = strline1})
    newline0 = ""
    newline1 = ""
    If strBottString Then
        'chord line first
        'split point is based on push from selectionstart
        intsplitpoint -= pnRtfBox.GetFirstCharIndexFromLine(intNewLineStart)
        newline0 = Mid(strline0, intsplitpoint + 1, strline0.Length)
        newlines(0).LineText = RTrim(Mid(strline0, 1, intsplitpoint))
        ' A line emptied by the split keeps one space so that it still exists as a line.
        If newlines(0).LineText = "" Then newlines(0).LineText = " "
        ' The lyric line is split at the same column, moved on to a word's end if the column cuts
        ' a word. Because strline1 is passed ByRef, it comes back trimmed to the part that stays,
        ' and that part is stored.
        newline1 = getWordStartText(strline1, intsplitpoint)
        newlines(1).LineText = strline1
    Else
        ' With the caret on the lyric line, the column is taken from the lyric line and the chord
        ' line is split to match.
        intsplitpoint -= pnRtfBox.GetFirstCharIndexFromLine(intNewLineStart + 1)
        newline1 = Mid(strline1, intsplitpoint + 1, strline1.Length)
        newlines(1).LineText = RTrim(Mid(strline1, 1, intsplitpoint))
        If newlines(1).LineText = "" Then newlines(1).LineText = " "
        newline0 = getWordStartText(strline0, intsplitpoint)
        newlines(0).LineText = strline0
    End If
    newlines.Add(New songlines() With {.IsChordLine = True, .IsItalic = strTopLineIT, .LineText = newline0})
    newlines.Add(New songlines() With {.IsChordLine = False, .IsItalic = boldOnSecond, .LineText = newline1})

    With pnRtfBox
        .Clear()
        Try
            Dim sb As New System.Text.StringBuilder()
            For Each obj As songlines In newlines
                If sb.Length > 0 Then
                    ' Append newline as we add line
                    sb.Append(Environment.NewLine)
                End If
                sb.Append(obj.LineText)
            Next

            .Text = sb.ToString() ' Set textbox text
            ' Formatting follows each line's position in newlines, so the rebuilt text must hold
            ' exactly these four lines in this order.
            For i As Integer = 0 To .Lines.Length - 1
                .SelectionStart = .GetFirstCharIndexFromLine(i)
                .SelectionLength = .Lines(i).Length
                If .SelectionLength = 0 Then .SelectionLength = 1
                If .SelectionFont Is Nothing Then
                    .SelectionFont = New Font(ff, thisfsize, CurrentUser.fstyle)
                ElseIf newlines(i).IsItalic Then
                    .SelectionFont = New Font(ff, thisfsize, CurrentUser.fstyle Or FontStyle.Italic)
                Else
                    .SelectionFont = New Font(ff, thisfsize, CurrentUser.fstyle)
                End If
                If newlines(i).IsChordLine Then
                    .SelectionColor = CurrentUser.userRTFColour.ChordCol
                Else
                    .SelectionColor = CurrentUser.userRTFColour.Textcol
                End If
            Next

        Catch ex As Exception
        End Try
    End With
    With rtbctl
        ' The pair's range in the editor runs from the chord line's start through the lyric line,
        ' including its line break when another line follows. That range is replaced by the four
        ' rebuilt lines.
        .SelectionStart = .GetFirstCharIndexFromLine(intNewLineStart)
        If .Lines.Count > intNewLineStart + 2 Then
            .SelectionLength = .GetFirstCharIndexFromLine(intNewLineStart + 2) - .SelectionStart
        Else
            .SelectionLength = .GetFirstCharIndexFromLine(intNewLineStart + 1) + .Lines(intNewLineStart + 1).Length - .SelectionStart
        End If
        .SelectedRtf = pnRtfBox.Rtf
        ' The caret moves to the start of the new chord line, the third of the four; otherwise it
        ' goes back to the original split index.
        If .Lines.Count > intNewLineStart + 1 Then
            .SelectionStart = .GetFirstCharIndexFromLine(intNewLineStart + 2)
        Else
            .SelectionStart = intSaveSplitPoint
        End If
        .SelectionLength = 0
    End With

    Return True


End Function
''' <summary>
''' Returns the part of strline1 after column intspos and trims strline1 to the part before it. If
''' the column falls inside a word, the split moves to that word's end, and the returned text gets
''' one leading space per column moved. "Amazing grace" split at 3 moves to 8, leaves "Amazing" and
''' returns five spaces then "grace", putting 'g' in column 6. A line no longer than the column
''' returns one space and is left unchanged.
''' </summary>
Private Function getWordStartText(ByRef strline1 As String, ByVal intspos As Integer) As String
    getWordStartText = ""
    Dim i As Integer
    If strline1.Length > intspos Then

        'work forwards from split point to the nearest start of word
        i = intspos
        Dim j As Integer = strline1.Length
        ' The column counts as inside a word only when both characters around it are non-spaces.
        If Mid(strline1, i + 1, 1) <> " " And Mid(strline1, i, 1) <> " " Then
            'forwards
            While Trim(getWordStartText) = "" And i < j
                If Mid(strline1, i, 1) = " " Then
                    Exit While
                End If
                getWordStartText += " "
                i += 1
            End While

        End If
        ' Everything after the possibly moved split is appended after the padding, so the words
        ' after the split keep their distance from the split point.
        getWordStartText += Mid(strline1, i + 1, j - i)
        strline1 = RTrim(Mid(strline1, 1, i))
        If strline1 = "" Then
            strline1 = " "
        End If

    Else
        getWordStartText = " "
    End If
End Function
End Module
