' Shows a song full screen as chord sheets (curDisplay 0), music page images (1) or both side by
' side (2), and pages through them with the keyboard or by clicking near the screen edges. When
' the form is first shown, DisplaySong loads the song's RTF into a hidden rich text box if chords
' are needed. setPictureBoxes then creates one GdViewer per slot on screen and wraps each in an
' imagectl, kept in pcolImgCtls under the viewer's Tag. Keys and clicks reach ArrowDown or
' ArrowUp, which hide the viewers and call DisplaySongImage and/or DisplaySongChordsheet to move
' curImage, curChordsheet and curPage. ResizePics then lays the viewers out again and they are
' shown. setPageLabel builds the page counter from curPage and imgCount, which whichever display
' routine ran last has set.
Option Explicit On
Imports GdPicture14
Public Class EditorFullScreen

    Private m_closed As Boolean 'keeps track of if the form is closed or being closed?
    Public mySong As Song
    Private intPos As Integer = 0
    Private imgCount As Integer = 0
    ''' <summary>
    ''' 1-based number of the first image on screen. setPictureBoxes starts it at 1 - imgToPage so
    ''' that the first forward step lands on image 1.
    ''' </summary>
    Public curImage As Integer = 1
    ''' <summary>
    ''' Number of viewers on screen: the pages per screen in chord or music mode (1 in tablet mode),
    ''' or the music viewers plus one chord viewer in combined mode.
    ''' </summary>
    Private imgToPage As Integer = 1
    Private dFSize As Single
    Private mbDoFirst As Boolean = True
    Private topLine As Integer = 0
    Private nextNon_spaceLine As Integer = 0
    Private prevNon_spaceLine As Integer = 0
    Private next_spaceLine As Integer = 0
    Private prev_spaceLine As Integer = 0

    Private Const VK_LBUTTON As Integer = &H1
    Private Const VK_LEFT As Integer = &H25
    Private Const VK_RBUTTON As Integer = &H2
    Private Const VK_RIGHT As Integer = &H27
    Private Const VK_UP As Integer = &H26
    Private Const VK_DOWN As Integer = &H28
    Private mbMusicDisplayed As Boolean = False

    Private Declare Function GetKeyState Lib "user32" (ByVal nVirtKey As Integer) As Integer

    ''' <summary>
    ''' Working reference that every viewer loop reassigns. Because it is WithEvents, the Handles
    ''' clauses of pb_MouseMove and pb_MouseUp follow whichever viewer it points at when the loops
    ''' finish.
    ''' </summary>
    Private WithEvents pb As GdViewer
    Private pImageCtl As imagectl
    ''' <summary>
    ''' imagectl wrappers keyed by their viewer's Tag string ("1", "2", ...), so a loop over
    ''' Me.Controls can look up the wrapper of each viewer it meets.
    ''' </summary>
    Private pcolImgCtls As Collection
    Private mbpbUp As Boolean
    ''' <summary>
    ''' Holds the song's RTF; TextToPictureBox draws the chord sheets from this box.
    ''' </summary>
    Public rtbhidden As RichTextBoxPrintCtrl
    Private rtbtrans As RichTextBoxPrintCtrl
    Private rtbfNotes As RichTextBoxPrintCtrl
    Private rtbCapo As RichTextBoxPrintCtrl
    Private tpb As TextToPictureBox

    ''' <summary>
    ''' Chord sheet shown in the chord viewer, or the first of the chord sheets shown. 0 before the
    ''' first forward step in combined mode.
    ''' </summary>
    Public curChordsheet As Integer
    ''' <summary>
    ''' Page number shown in the counter. Forward steps add one and backward steps subtract one, and
    ''' setPageLabel caps it at the total.
    ''' </summary>
    Private curPage As Integer
    ''' <summary>
    ''' Top offset that DisplaySongChordsheet passes to the chord drawer in combined mode.
    ''' </summary>
    Private imgY As Integer
    ''' <summary>
    ''' Height of the title label in chords-only mode; viewers start below it and lose that much
    ''' height.
    ''' </summary>
    Private TitleHeight As Integer

    Public mbFirst As Boolean 'dont display chords or lyrics for first chord sheet? used with set fret dialog

    ''' <summary>
    ''' Time of the last accepted navigation step, used by ArrowDown and ArrowUp to drop presses
    ''' that come too quickly.
    ''' </summary>
    Private dtTime As Date

    ''' <summary>
    ''' Used as the imagectl extra width the first time a chord viewer is drawn while its extra
    ''' width is still 0.
    ''' </summary>
    Private pw As Integer = 178 'Pic Width
    Private ph As Integer 'Pic Height
    ''' <summary>
    ''' Capo text appended to the page counter. It stays empty unless capo chords are displayed.
    ''' </summary>
    Private strFretNo As String

    ''' <summary>
    ''' Set on Escape so that key, click and cursor handling stop while the form closes.
    ''' </summary>
    Private mbEscaping As Boolean = False
    ''' <summary>
    ''' Set by the Resize handler. When set, setPictureBoxes uses one viewer in chord and music
    ''' modes.
    ''' </summary>
    Private mbTabletMode As Boolean = False
    ''' <summary>
    ''' Turns a transpose value into a capo fret: negative values are made positive and positive
    ''' values become 12 minus the value. For example, -3 gives "(Capo 3)", 5 gives "(Capo 7)" and 0
    ''' gives "(Capo 0)".
    ''' </summary>
    Private Sub setFret(ByVal intT As Integer)

        strFretNo = ""
        Select Case intT
            Case Is < 0
                intT = 0 - intT
            Case Is > 0
                intT = 12 - intT
        End Select
        strFretNo = " (Capo " & intT & ")"


    End Sub
    ''' <summary>
    ''' Navigation runs on key release. FullScreen_KeyDown has no Handles clause, so this handler
    ''' and CheckMouseUp are its only callers.
    ''' </summary>
    Private Sub FullScreen_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        FullScreen_KeyDown(sender, e)
    End Sub

    Private Sub FullScreenNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        mbEscaping = False
        mbFirst = False
        ' Clears the shared canvas flag so that the first key press here is not swallowed by
        ' FullScreen_KeyDown.
        gCanvas = False
        dtTime = Date.Now
        lblFocus.BorderStyle = BorderStyle.None
        lblFocus.Text = ""
        lblFocus.AutoSize = True
        rtbhidden = New RichTextBoxPrintCtrl
        With rtbhidden
            .Visible = False
            .WordWrap = False
            ' The hidden boxes are very wide and do not wrap, so each RTF line stays one line when
            ' the chords are drawn from it.
            .Width = 5000
            .Height = 2000
        End With
        rtbtrans = New RichTextBoxPrintCtrl
        With rtbtrans
            .Visible = False
            .WordWrap = False
            .Width = 5000
            .Height = 2000
        End With
        lblFocus.ForeColor = CurrentUser.userRTFColour.Textcol
        lblFocus.Font = New System.Drawing.Font(ff, 16, FontStyle.Bold)

    End Sub
    Private Sub FullScreen_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        m_closed = True
        ' DeletePics can throw if the form closes before its setup is complete; the error is
        ' ignored so closing still finishes.
        Try
            DeletePics()
        Catch Excep As Exception
            'if called form FullScreen_Load
        End Try
        mbEscaping = False
    End Sub

    Private Sub FullScreen_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

        ChangeCursor(sender)

    End Sub

    Private Sub FullScreen_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp

        CheckMouseUp(sender, e)

    End Sub

    Private Sub ChangeCursor(ByVal sender As Object)

        ' Cursor.Position is converted to the form's coordinates and compared with the form's
        ' size. On a 1920-wide form the hand shows for x < 192 or x > 1728.
        Dim pt As Point = PointToClient(System.Windows.Forms.Cursor.Position)
        Dim x As Integer = pt.X
        Dim y As Integer = pt.Y
        Dim w As Integer
        ' Skipped while closing, so the default cursor set on Escape stays in place.
        If mbEscaping = False Then
            Try
                w = Me.Width

                Select Case True
                    Case x < w * 0.1
                        Cursor = Cursors.Hand
                    Case x > w * 0.9
                        Cursor = Cursors.Hand
                    Case y < Me.Height * 0.1
                        Cursor = Cursors.Hand
                    Case y > Me.Height * 0.9
                        Cursor = Cursors.Hand
                    Case Else
                        Cursor = Cursors.Default
                End Select

            Catch Excep As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Maps keys to actions: Escape closes; Right, Down, Space and PageDown go forward; Left, Up
    ''' and PageUp go back; B and W show a black or white screen. Mouse clicks arrive here as
    ''' synthetic KeyEventArgs from CheckMouseUp.
    ''' </summary>
    Public Sub FullScreen_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        If mbEscaping = False Then

            ' While the global canvas flag is set, the next key only clears the flag and does
            ' nothing else.
            If gCanvas = True Then
                gCanvas = False
                Exit Sub
            End If
            Select Case e.KeyCode
                Case Keys.Escape
                    mbEscaping = True
                    e.Handled = True
                    Me.Cursor = Cursors.Default
                    Me.Close()
                ' The mouse button key codes are mapped too, so they step pages like the arrow
                ' keys.
                Case Keys.Right, Keys.RButton
                    ArrowDown()
                Case Keys.LButton, Keys.Left
                    ArrowUp()
                Case Keys.B  'Black
                    BlackScreen()
                Case Keys.W  'White
                    WhiteScreen()
                Case Keys.Up
                    ArrowUp()
                Case Keys.Down
                    ArrowDown()
                Case Keys.Space, Keys.PageDown
                    ArrowDown()
                Case Keys.PageUp
                    ArrowUp()
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Shows a modal black canvas over the song. The call returns only when the canvas closes, and
    ''' the canvas is disposed after that.
    ''' </summary>
    Private Sub BlackScreen()

        Dim f As New frmCanvas
        f.BackColor = Color.Black
        f.ShowDialog()
        f.Dispose()

    End Sub
    Private Sub WhiteScreen()

        Dim f As New frmCanvas
        f.BackColor = Color.White
        f.ShowDialog()
        f.Dispose()

    End Sub
    ''' <summary>
    ''' Lays the viewers out left to right below the title, each starting where the previous one
    ''' ended, and sets each one's height to the form height minus the title height. Music viewers
    ''' size by image and chord viewers by chords. In combined mode, the viewer whose count equals
    ''' imgToPage takes the remaining form width.
    ''' </summary>
    Public Sub ResizePics()
        'Called from onDisplay SongChords
        'Called from onDisplay SongImage

        Dim intX As Integer = 0
        Dim intY As Integer = 0
        Dim intw As Integer = 0
        Dim ctl As Control
        Dim x As Integer = 0
        intY = TitleHeight
        imgY = (intY)

        ' Relies on Me.Controls listing the viewers in the order setPictureBoxes added them, since
        ' that order decides left-to-right placement.
        For Each ctl In Me.Controls
            Try
                If TypeOf ctl Is GdPicture14.GdViewer Then

                    pb = CType(ctl, GdViewer)
                    pImageCtl = CType(pcolImgCtls.Item(pb.Tag), imagectl)
                    pb.Height = Me.Height - TitleHeight
                    pImageCtl.intExtraWidth = x

                    intw += 1
                    ' Music slots: every viewer in music mode, or the first ppsMusic viewers in
                    ' combined mode. All other viewers are chord viewers.
                    If (mySong.curDisplay = 2 And intw <= mySong.ppsMusic) Or mySong.curDisplay = 1 Then
                        pImageCtl.intExtraWidth = x
                        pb.Location = New System.Drawing.Point(intX, intY)
                        If intw = imgToPage And mySong.curDisplay = 2 Then
                            pb.Width = Me.Width - x - intX
                        Else
                            pImageCtl.setWidthbyImage(CurrentUser.ViewerFit)
                        End If
                    Else
                        pImageCtl.setWidthbyChords()
                        pb.Location = New System.Drawing.Point(intX, intY)
                    End If
                    intX = intX + pb.Width
                End If

            Catch
            End Try
        Next

    End Sub

    ''' <summary>
    ''' Builds the TextToPictureBox used for every later chord drawing and draws the first chord
    ''' sheet. It starts from 0 in combined mode or from curImage (1 - imgToPage) otherwise, so the
    ''' forward step in DisplaySongChordsheet lands on sheet 1.
    ''' </summary>
    Private Sub DisplayChords(ByVal pb As GdViewer)

        Try
            If mySong.curDisplay = 2 Then
                curChordsheet = 0
            Else
                curChordsheet = curImage
            End If

            ' Chord lines are cached on the song and are extracted from the hidden box only the
            ' first time.
            If mySong.ChordLines Is Nothing Then
                getChordLines(rtbhidden, mySong)
            End If
            tpb = New TextToPictureBox(pb, CurrentUser.userRTFColour.BackColour, CurrentUser.maxFsize,
                                    rtbhidden, ff, mySong.ChordLines, CurrentUser.fstyle)
            ' The chord sheet is centred only when it shares the screen with music.
            If mySong.curDisplay = 2 Then
                tpb.CentreScreen = True
            Else
                tpb.CentreScreen = False
            End If
            DisplaySongChordsheet(curChordsheet, Keys.Down)
        Catch Excep As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Steps forward one screen. In chord and music modes it first checks that a full step fits;
    ''' for example, with 4 images, 2 per screen and curImage 3, 3 + 2 &gt; 4 stops the step.
    ''' Combined mode relies on the checks inside the display routines.
    ''' </summary>
    Private Sub ArrowDown()

        ' Drops presses that come within CurrentUser.minDelay milliseconds of the last accepted
        ' one. For example, with a 300 ms delay, a press 100 ms after the previous step is ignored
        ' and does not reset the timer.
        If (Date.Now - dtTime).TotalMilliseconds >= CurrentUser.minDelay Then
            dtTime = Date.Now

            Try
                Select Case mySong.curDisplay
                    Case 0
                        If curChordsheet + imgToPage > mySong.Pages Then
                            Exit Sub
                        End If
                    Case 1
                        If curImage + imgToPage > mySong.Images.Count Then
                            Exit Sub
                        End If
                End Select
                ' Viewers are hidden while they are reloaded and moved, and shown again only after
                ' ResizePics.
                For Each ctl In Me.Controls
                    If TypeOf (ctl) Is GdPicture14.GdViewer Then
                        pb = CType(ctl, GdViewer)
                        pb.Visible = False
                    End If
                Next
                ' Images are drawn in modes 1 and 2 and chords in modes 0 and 2.
                If mySong.curDisplay > 0 Then
                    DisplaySongImage(curImage, Keys.Down)
                End If
                If mySong.curDisplay <> 1 Then
                    DisplaySongChordsheet(curChordsheet, Keys.Down)
                End If

                ResizePics()
                For Each ctl In Me.Controls
                    If TypeOf (ctl) Is GdPicture14.GdViewer Then
                        pb = CType(ctl, GdViewer)
                        pb.Visible = True
                    End If
                Next
            Catch Excep As Exception
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Steps back one screen. It has no bounds check of its own; DisplaySongImage and
    ''' DisplaySongChordsheet refuse to go below the first page.
    ''' </summary>
    Private Sub ArrowUp()

        If (Date.Now - dtTime).TotalMilliseconds >= CurrentUser.minDelay Then
            dtTime = Date.Now
            Try
                For Each ctl In Me.Controls
                    If TypeOf (ctl) Is GdPicture14.GdViewer Then
                        pb = CType(ctl, GdViewer)
                        pb.Visible = False
                    End If
                Next

                If mySong.curDisplay > 0 Then
                    DisplaySongImage(curImage, Keys.Up)
                End If
                If mySong.curDisplay <> 1 Then
                    DisplaySongChordsheet(curChordsheet, Keys.Up)
                End If
                ResizePics()
                For Each ctl In Me.Controls
                    If TypeOf (ctl) Is GdPicture14.GdViewer Then
                        pb = CType(ctl, GdViewer)
                        pb.Visible = True
                    End If
                Next

            Catch Excep As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Entry point when the form is shown. For chords it loads the RTF, and DisplayrtbSong then
    ''' calls setPictureBoxes. For music it calls setPictureBoxes directly. The line reset and font
    ''' size are set only after the viewers are already built.
    ''' </summary>
    Public Sub DisplaySong()

        If Not mySong Is Nothing Then
            lblFocus.BorderStyle = BorderStyle.None
            lblFocus.AutoSize = True
            lblFocus.Text = ""
            strFretNo = ""
            If mySong.curDisplay <> 1 Then  'chords or chords with music
                ' With capo chords, the capo key's transpose value is computed first so that
                ' setFret can fill the capo text before the page label is drawn.
                If mySong.DisplayCapoChords = True Then
                    mySong.CapoKey.getTransVal()
                    setFret(mySong.CapoKey.TransValue)
                    DisplayrtbSong(mySong.CapoDisplayText)
                Else
                    DisplayrtbSong(mySong.DisplayText) 'Has to be here for the last line and previous line
                End If
                MoveDisplay.iLine = 0  'indicates first line
                dFSize = mySong.DisplayFsize

            Else 'for music pages setup pictureboxes for Dirscreen to display a song
                ' Changed to Images from pictures - can be img pages or pdfs
                setPictureBoxes()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears and removes every GdViewer, then paints over the form so no old image stays on
    ''' screen.
    ''' </summary>
    Private Sub DeletePics()
        Dim ctl As Control
        ' Walks backwards because removing a control shifts the indexes of the ones after it.
        For i As Integer = Controls.Count - 1 To 0 Step -1
            ctl = Controls(i)
            If TypeOf ctl Is GdViewer Then
                Try
                    CType(ctl, GdViewer).Clear()
                Catch Excep As Exception
                End Try
                Me.Controls.Remove(ctl)
                ctl.Dispose()
            End If
        Next
        Using g As Graphics = CreateGraphics()
            g.Clear(Me.BackColor)
        End Using
    End Sub
    ''' <summary>
    ''' Removes the PictureBoxes named "dimpnl", walking backwards for the same index reason as
    ''' DeletePics.
    ''' </summary>
    Private Sub deletetransPanels()
        Dim ctl As Control
        For i As Integer = Controls.Count - 1 To 0 Step -1
            ctl = Controls(i)
            If TypeOf ctl Is PictureBox Then
                If CType(ctl, PictureBox).Name = "dimpnl" Then
                    Me.Controls.Remove(ctl)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the viewers for the current mode and draws the first screen. It sets imgToPage and
    ''' a starting curImage one step before image 1, replaces all viewers and wrappers, adds the
    ''' title in chords-only mode, draws images and/or the first chord sheet, then lays out and
    ''' shows the viewers. curPage is reset to 0 so the first forward step makes it 1.
    ''' </summary>
    Private Sub setPictureBoxes()
        'called from TabList4 before selecting a file - prepare pictureboxes files could be images or text
        'called from siterequest with Me.Choosefiles(0)
        'called from sitelistbox in loadlist
        'Sets up number of pictureboxes for display of pdfs

        Dim intImgTop As Integer = 0
        Dim intImgLeft As Integer = 0

        Dim imgWidth As Integer = 0
        Dim imgY As Integer = 0
        Dim ctl As Control
        curPage = 0
        Select Case mySong.curDisplay
            Case 0 'Chords
                If mbTabletMode = True Then
                    imgToPage = 1
                Else
                    imgToPage = mySong.ppsChords
                End If
                ' Starts one step before page 1. For example, 3 pages per screen gives curImage
                ' -2, and the first forward step of 3 brings it to 1.
                curImage = 1 - imgToPage
            Case 1 'Music
                If mbTabletMode = True Then
                    imgToPage = 1
                Else
                    imgToPage = mySong.ppsMusic
                End If
                If CurrentUser.MusicColour = False Then
                    Me.BackColor = Color.White
                End If
                curImage = 1 - imgToPage
            Case 2 'Both
                ' Combined mode uses ppsBoth music viewers plus one chord viewer. curImage steps
                ' by ppsBoth only, so the start is 1 - ppsBoth.
                imgToPage = mySong.ppsBoth + 1
                curImage = 1 - (mySong.ppsBoth)
        End Select

        imgWidth = 0
        Dim s As Collection
        Dim intC As Integer

        ' Clears the images of the old wrappers before their viewers are removed and the
        ' collection is replaced.
        If Not pcolImgCtls Is Nothing Then
            s = pcolImgCtls
            For intC = 1 To s.Count
                CType(pcolImgCtls.Item(intC), imagectl).clearImage()
            Next
        End If

        DeletePics()
        pcolImgCtls = New Collection

        Try
            For i As Integer = 1 To imgToPage
                pImageCtl = New imagectl(0, Me.Height, Me, imgToPage)
                pb = pImageCtl.mypb
                pb.Tag = i.ToString
                ' Only the viewers before the last get explicit handlers. The last viewer gets its
                ' mouse events through the WithEvents field pb, which the later loops leave
                ' pointing at it.
                If i < imgToPage Then
                    AddHandler pb.MouseUp, AddressOf pb_MouseUp
                    AddHandler pb.MouseMove, AddressOf pb_MouseMove
                End If
                pImageCtl.intExtraWidth = 0
                pb.Visible = False

                Me.Controls.Add(pb)
                ' A single viewer spans the full form width.
                If imgToPage = 1 Then
                    pb.Width = Me.Width - pImageCtl.intExtraWidth
                    pb.Left = 0
                End If
                pImageCtl.AnnotateMe = False
                pImageCtl.AnnotLoaded = False
                pcolImgCtls.Add(pImageCtl, pb.Tag)


            Next

            ' Reset so that only chords-only mode, which sets it below, reserves space for a
            ' title.
            TitleHeight = 0

            If mySong.curDisplay > 0 Then
                DisplaySongImage(curImage, Keys.Down)
            End If

            If mySong.curDisplay <> 1 Then
                intImgLeft = 0
                intImgTop = 0
                If mySong.curDisplay = 2 Then
                    imgY = 0
                Else
                    Dim strTitle As String = mySong.CurrentTitle
                    If mySong.Author <> "" Then
                        strTitle = strTitle & " - " & mySong.Author
                    End If
                    If mySong.CopyInfo <> "" Then
                        strTitle = strTitle & ",  " & mySong.CopyInfo
                    End If
                    lblFocus.AutoSize = False
                    lblFocus.Text = strTitle
                    lblFocus.BorderStyle = BorderStyle.FixedSingle

                    TitleHeight = lblFocus.Height

                    imgY = TitleHeight
                End If

                For Each ctl In Controls
                    If TypeOf (ctl) Is GdViewer Then
                        pb = CType(ctl, GdViewer)
                        pImageCtl = CType(pcolImgCtls.Item(pb.Tag), imagectl)
                        pImageCtl.mypb = pb
                        pb.Top = TitleHeight

                        pb.Height = Me.Height - TitleHeight
                        ' Chord modes place each viewer after the previous one. Combined mode
                        ' places only the last viewer, flush against the form's right edge.
                        If intImgTop < imgToPage Then
                            If mySong.curDisplay < 2 Then
                                pb.BackColor = CurrentUser.userRTFColour.BackColour
                                pb.Location = New System.Drawing.Point(intImgLeft, imgY)
                                pImageCtl.setWidthbyChords()
                                intImgLeft += pb.Width
                                intImgTop += 1
                            Else
                                intImgTop += 1
                                If intImgTop = imgToPage Then
                                    pb.BackColor = CurrentUser.userRTFColour.BackColour

                                    pImageCtl.setWidthbyChords()
                                    intImgLeft = Me.Width - pb.Width - imgWidth
                                    pb.Location = New System.Drawing.Point(intImgLeft, imgY)
                                End If
                            End If
                        End If
                    End If
                Next
                ' mbFirst is set from outside to skip drawing chords here.
                If mbFirst = False Then
                    DisplayChords(pb) 'draw chords, fretboard and first line of lyrics,start capo timer
                End If
            End If
            ResizePics()

            For Each ctl In Me.Controls
                If TypeOf (ctl) Is GdViewer Then
                    pb = CType(ctl, GdViewer)
                    pb.Visible = True
                End If
            Next
        Catch Excep As Exception
        End Try
    End Sub

    Private Sub pb_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pb.MouseMove
        If mbEscaping = False Then
            ChangeCursor(sender)
        End If
    End Sub

    Private Sub pb_MouseUp(ByVal Sender As Object, ByVal e As MouseEventArgs) Handles pb.MouseUp
        If mbEscaping = False Then
            CheckMouseUp(Sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Sets the form background to the user's colour, loads the RTF into the hidden box, colours it
    ''' for the song, and rebuilds the viewers from it.
    ''' </summary>
    Private Sub DisplayrtbSong(ByVal strText As String)

        Me.BackColor = CurrentUser.userRTFColour.BackColour
        With rtbhidden
            .Clear()
            .Rtf = strText
            setColour(rtbhidden, mySong)

        End With
        setPictureBoxes()

    End Sub

    ''' <summary>
    ''' Moves the chord sheet position one step in direction e and redraws. The step is imgToPage
    ''' sheets in chords-only mode and 1 in combined mode. A refused step exits early, leaving the
    ''' sheet, the page label and mbMusicDisplayed unchanged.
    ''' </summary>
    Public Sub DisplaySongChordsheet(ByVal intImg As Integer, ByVal e As System.Windows.Forms.Keys)
        Dim j As Integer = 0 'colptr
        Dim intToPtr As Integer
        If mySong.curDisplay = 2 Then
            intToPtr = 1
        Else
            intToPtr = imgToPage
        End If
        Try
            imgCount = mySong.Pages 'number of chordsheets

            Select Case e
                Case Keys.Down, Keys.Space
                    ' Refuses a step past the last sheet. For example, with 3 sheets, 2 per screen
                    ' and intImg 1, 1 + 2 = 3 is allowed; from 3, 3 + 2 > 3 is refused.
                    If intImg + intToPtr > imgCount Then
                        Exit Sub
                    Else
                        intImg += intToPtr
                    End If
                    ' In combined mode curPage is moved by DisplaySongImage, so it is not moved
                    ' here.
                    If mySong.curDisplay >= 2 Then GoTo Redraw
                    curPage += 1
                    GoTo Redraw
                Case Keys.Up
                    ' The step back is refused if it would reach sheet 0 or below.
                    If intImg - intToPtr <= 0 Then Exit Sub
                    If mySong.curDisplay = 2 Then
                        ' In combined mode the chord sheet cannot go back while its number is not
                        ' above curPage.
                        If intImg <= curPage Then Exit Sub
                        intImg -= intToPtr
                        GoTo Redraw
                    Else 'curdisplay=0 only chords
                        intImg -= intToPtr
                        curPage -= 1
                        GoTo Redraw
                    End If
                Case Else
                    Exit Sub
            End Select
Redraw:
            j = 0
            ' Counts viewers with j and draws into the first imgToPage of them, in Controls order.
            For Each ctl As Control In Me.Controls
                If TypeOf (ctl) Is GdViewer Then
                    pb = CType(ctl, GdViewer)
                    pImageCtl = CType(pcolImgCtls.Item(pb.Tag), imagectl)
                    pImageCtl.mypb = pb
                    If j < imgToPage Then
                        If mySong.curDisplay < 2 Then
                            ' Viewers past the last sheet are cleared. For example, with 3 sheets
                            ' at intImg 3, viewer 0 draws sheet 3 and viewer 1 is blanked.
                            If intImg + j <= imgCount Then
                                pb.BorderStyle = BorderStyle.FixedSingle
                                tpb.PictureBox = pb
                                ' The first time a viewer draws chords it gets the extra width pw
                                ' and is sized for chords.
                                If pImageCtl.intExtraWidth = 0 Then
                                    pImageCtl.intExtraWidth = pw
                                    pImageCtl.setWidthbyChords()
                                End If
                                tpb.DrawOnPicture(intImg + j, CurrentUser.userRTFColour.Textcol, CurrentUser.userRTFColour.ChordCol)
                                pImageCtl.dispType = DisplayType.Chords
                                pImageCtl.songPageNo = intImg + j
                                'Load Annotations
                                pImageCtl.AnnotLoaded = False
                                pImageCtl.AnnotPath = ""
                                loadAnnotations(pImageCtl, mySong)

                            Else
                                Try
                                    pImageCtl.clearImage()
                                Catch
                                End Try
                                pb.BackColor = CurrentUser.userRTFColour.BackColour
                            End If
                            j += 1
                        Else
                            ' In combined mode j is raised first, so only the last viewer (j =
                            ' imgToPage) draws chords, and it draws a single sheet.
                            j += 1
                            If j = imgToPage Then
                                pb.BorderStyle = BorderStyle.FixedSingle
                                tpb.PictureBox = pb
                                tpb.Y = imgY
                                If pImageCtl.intExtraWidth = 0 Then
                                    pImageCtl.intExtraWidth = pw
                                    pImageCtl.setWidthbyChords()
                                End If
                                tpb.DrawOnPicture(intImg, CurrentUser.userRTFColour.Textcol, CurrentUser.userRTFColour.ChordCol)
                                pImageCtl.dispType = DisplayType.Chords
                                pImageCtl.songPageNo = intImg
                                'Load Annotations
                                pImageCtl.AnnotLoaded = False
                                pImageCtl.AnnotPath = ""
                                loadAnnotations(pImageCtl, mySong)

                            End If
                        End If
                    End If
                End If
            Next
            ' Only a completed step saves the new sheet number, and only chords-only mode updates
            ' the page label from it.
            curChordsheet = intImg
            If mySong.curDisplay = 0 Then
                setPageLabel(curChordsheet)
            End If

        Catch Excep As Exception
        End Try
exitsub:
        ' Reached after a redraw or an exception, but not after an early Exit Sub.
        mbMusicDisplayed = False
    End Sub
    ''' <summary>
    ''' Moves the image position by one screen in direction e and reloads the music viewers. The
    ''' step is ppsBoth in combined mode and imgToPage otherwise. Images are numbered from 1, while
    ''' PMPart.Item is called with one less. Each viewer loads picFolder plus the image path and
    ''' then its annotations.
    ''' </summary>
    Public Sub DisplaySongImage(ByVal intImg As Integer, ByVal e As Windows.Forms.Keys)
        Dim intToPtr As Integer
        If mySong.curDisplay = 2 Then
            intToPtr = mySong.ppsBoth
        Else
            intToPtr = imgToPage
        End If
        Dim imgY As Integer = 0 'picture Top-position
        Dim imgW As Integer = 0 'Width of all images so far

        Dim intextraWidth As Integer = 0

        Dim j As Integer = 0

        Dim myPart As PMPart
        Try
            myPart = mySong.Images
            imgCount = myPart.Count 'number of pictures, not pages

            'In each picture box
            Select Case e
                Case Keys.Down, Keys.Space
                    ' A step past the last image is refused. In combined mode curPage still
                    ' advances up to the chord page count, so chord sheets beyond the last image
                    ' keep counting.
                    If intImg + intToPtr > imgCount Then
                        If mySong.curDisplay = 2 Then
                            If curPage < mySong.Pages Then
                                curPage += 1
                            End If
                            setPageLabel(curImage)
                        End If
                        Exit Sub
                    Else
                        intImg += intToPtr
                    End If
                    curPage += 1
                    GoTo Redraw
                Case Keys.Up
                    ' At the top in combined mode, curPage is lowered only while the chord sheet
                    ' is above 1.
                    If intImg - intToPtr <= 0 Then
                        If mySong.curDisplay = 2 Then
                            If curChordsheet > 1 Then
                                curPage -= 1
                                setPageLabel(curImage)
                            End If
                        End If
                        Exit Sub
                    Else
                        curPage -= 1
                        If mySong.curDisplay = 2 Then
                            ' In combined mode, if going back would put the image number below
                            ' curPage, the images are redrawn where they are and only curPage
                            ' drops.
                            If intImg - intToPtr < curPage Then GoTo Redraw
                            intImg -= intToPtr
                            GoTo Redraw
                        Else  'Reached top
                            intImg -= intToPtr
                            GoTo Redraw
                        End If
                    End If
                Case Else
                    Exit Sub
            End Select
Redraw:
            j = 0
            imgW = 0
            imgY = 0
            For Each ctl As Control In Me.Controls
                If TypeOf (ctl) Is GdViewer Then
                    pb = CType(ctl, GdViewer)
                    pImageCtl = CType(pcolImgCtls.Item(pb.Tag), imagectl)
                    pImageCtl.mypb = pb

                    ' Every viewer's extra width is reset to 0 here, so ResizePics sizes the music
                    ' viewers by image alone.
                    pImageCtl.intExtraWidth = intextraWidth
                    'Image starts here
                    If j < intToPtr Then
                        Try
                            pImageCtl.clearImage()
                        Catch
                        End Try

                        ' Viewers beyond the last image stay cleared. For example, with 5 images,
                        ' 2 per screen and intImg 5, viewer 0 shows image 5 and viewer 1 stays
                        ' empty.
                        If intImg + j <= imgCount Then
                            Try
                                pb.Location = New System.Drawing.Point(imgW, imgY)
                                ' With the music colour option on, the user's colours are passed,
                                ' and a colour threshold is passed only when the background Name
                                ' is not "ffffffff". With the option off, images use a white
                                ' background and threshold 0.
                                If CurrentUser.MusicColour = True Then
                                    pb.BackColor = CurrentUser.userRTFColour.BackColour
                                    pImageCtl.UseMusicColour = CurrentUser.MusicColour
                                    If (CurrentUser.userRTFColour.BackColour).Name <> "ffffffff" Then
                                        pImageCtl.displayPicImage(picFolder & "\" & myPart.Item(intImg + j - 1).thisImagePath,
                                                                  CurrentUser.ColThreshold, CurrentUser.userRTFColour.Textcol, CurrentUser.userRTFColour.BackColour, CurrentUser.ViewerFit)
                                    Else
                                        pImageCtl.displayPicImage(picFolder & "\" & myPart.Item(intImg + j - 1).thisImagePath,
                                                                  0, CurrentUser.userRTFColour.Textcol, CurrentUser.userRTFColour.BackColour, CurrentUser.ViewerFit)
                                    End If
                                Else
                                    pImageCtl.displayPicImage(picFolder & "\" & myPart.Item(intImg + j - 1).thisImagePath,
                                                             0, CurrentUser.userRTFColour.Textcol, Color.White, CurrentUser.ViewerFit)
                                End If
                                pImageCtl.songPageNo = intImg + j
                                pImageCtl.ImagePath = myPart.Item(intImg + j - 1).thisImagePath
                                pImageCtl.dispType = 1
                                'Load Annotations
                                pImageCtl.AnnotLoaded = False
                                pImageCtl.AnnotPath = myPart.Item(intImg + j - 1).pageAnnotPath

                                loadAnnotations(pImageCtl, mySong)

                                ' With several viewers, each image is placed just right of the
                                ' previous one. A single viewer stays at x 0.
                                If imgToPage > 1 Then
                                    imgW += pb.Width
                                End If
                            Catch Excep As Exception
                                ShowMessageBox(Excep.Message, LanguageStrings.getLangMessage("Error loading picture"), "OK", "")
                            End Try
                        End If
                        j += 1
                    End If
                End If

            Next

            ' The local top is always 0, so this resets the shared offset used later for chord
            ' drawing.
            Me.imgY = imgY
            curImage = intImg

            setPageLabel(curImage)
            myPart = Nothing
        Catch Excep As Exception
        End Try
exitsub:
        mbMusicDisplayed = True

    End Sub

    ''' <summary>
    ''' Builds "current of total" in the bottom-right label. The total is the number of screens
    ''' rounded up: 7 images at 2 per screen gives 7 Mod 2 = 1, so Fix(3.5) + 1 = 4. Combined mode
    ''' divides by ppsMusic and shows the larger of that and the chord page count. The capo text is
    ''' appended.
    ''' </summary>
    Private Sub setPageLabel(ByVal thisImage As Integer)

        Dim strcurPage As String = ""
        Dim strToPage As String = ""
        Dim intTotImg As Integer

        If mySong.curDisplay = 2 Then
            If imgCount Mod mySong.ppsMusic > 0 Then
                intTotImg = Fix(imgCount / mySong.ppsMusic) + 1
            Else
                intTotImg = imgCount / mySong.ppsMusic
            End If
        Else
            If imgCount Mod imgToPage > 0 Then
                intTotImg = Fix(imgCount / imgToPage) + 1
            Else
                intTotImg = imgCount / imgToPage
            End If
        End If
        ' In combined mode the total is whichever side, images or chord sheets, needs more
        ' screens.
        If mySong.curDisplay = 2 Then
            If intTotImg > mySong.Pages Then
                strToPage = intTotImg.ToString
            Else
                strToPage = mySong.Pages.ToString
            End If
        Else
            strToPage = intTotImg.ToString
        End If

        strcurPage = curPage.ToString

        lblpaging.Visible = True
        lblpaging.BackColor = Color.Transparent

        Try
            ' curPage can run past the total (for example, after the forward steps in combined
            ' mode), so the shown number is capped at the total.
            If CInt(strcurPage) > CInt(strToPage) Then
                strcurPage = strToPage
            End If
        Catch
        End Try
        lblpaging.Text = strcurPage & " of " & strToPage & strFretNo
        lblpaging.Left = Me.Width - lblpaging.Width
    End Sub

    ''' <summary>
    ''' Turns a left click into a key press by where it lands, checking the top-left corner first.
    ''' For example, on a 1000 by 800 form, (50,40) closes; (50,400) and (500,40) go back; (950,400)
    ''' and (500,780) go forward. Clicks in the middle do nothing.
    ''' </summary>
    Private Sub CheckMouseUp(ByVal sender As Object, ByVal ebutton As System.Windows.Forms.MouseEventArgs)

        Dim w As Integer = Me.Width

        Dim pt As Point = PointToClient(System.Windows.Forms.Cursor.Position)
        Dim x As Integer = pt.X
        Dim y As Integer = pt.Y
        If ebutton.Button = Windows.Forms.MouseButtons.Left Then
            Try
                Select Case True
                    Case x < w * 0.1 And y < Me.Height * 0.1
                        Dim f As New KeyEventArgs(Keys.Escape)
                        FullScreen_KeyDown(sender, f)
                    Case x < w * 0.1
                        Dim f As New KeyEventArgs(Keys.Up)
                        FullScreen_KeyDown(sender, f)
                    Case x > w * 0.9 And x < w
                        Dim f As New KeyEventArgs(Keys.Down)
                        FullScreen_KeyDown(sender, f)
                    Case y < Me.Height * 0.1
                        Dim f As New KeyEventArgs(Keys.Left)
                        FullScreen_KeyDown(sender, f)
                    Case y > Me.Height * 0.9
                        Dim f As New KeyEventArgs(Keys.Right)
                        FullScreen_KeyDown(sender, f)
                End Select
            Catch
            End Try
        End If

    End Sub


    Private Sub lblFocus_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblFocus.MouseMove
        ChangeCursor(sender)

    End Sub

    Private Sub lblFocus_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblFocus.MouseUp

        CheckMouseUp(sender, e)

    End Sub

    ''' <summary>
    ''' Decides tablet mode: FSpps 0 means auto (portrait form), 1 forces it on and any other value
    ''' turns it off. It takes effect the next time setPictureBoxes runs.
    ''' </summary>
    Private Sub EditorFullScreen_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Select Case CurrentUser.FSpps
            Case 0 'auto
                If Me.Width < Me.Height Then
                    mbTabletMode = True
                Else
                    mbTabletMode = False
                End If
            Case 1
                mbTabletMode = True
            Case Else
                mbTabletMode = False
        End Select

    End Sub

    ''' <summary>
    ''' The song is displayed only once the form is shown, so Width and Height are the final
    ''' full-screen size when the viewers are laid out.
    ''' </summary>
    Private Sub EditorFullScreen_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        DisplaySong()
    End Sub
End Class
