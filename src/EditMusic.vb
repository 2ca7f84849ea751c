' A song-editor panel for one song's sheet music. It holds the song's parts as PMPart lists of
' MusicPage entries in pPMParts and keeps a thumbnail strip in step with the current part's pages.
' It shows the selected page in a GdPicture viewer. Pages can be added from image files, PDFs,
' scans or the image editor, and can be duplicated, deleted and reordered. LoadSettings fills the
' parts collection and current part ID, which setCurPart then reads from the Load handler. Edits
' are flagged by storing "changed" in Tag and setting mbChanged. Save writes pages per screen, the
' user's part and the page list through the caller's command.
Imports System.Drawing.Imaging
Imports GdPicture14
Imports VistaDB.Provider

Public Class EditMusic
    Implements iSongEditorPanel
    Private PixelFormat As PixelFormat, StringFormat As StringFormat, LayoutSizeF As SizeF
    ''' <summary>
    ''' X is recomputed for each thumbnail to centre its page number; Y is set once per paint from
    ''' the measured font height.
    ''' </summary>
    Private X As Integer, Y As Integer
    Private fFamily As FontFamily
    Private maxfsize As Single = 72
    Private fstyle As FontStyle
    ''' <summary>
    ''' Thumbnail bitmap size in pixels: getThumbnailSize widens pbwidth to fit the digit count of
    ''' the page total, and the Paint handler sets pbheight from the font height.
    ''' </summary>
    Private pbwidth As Integer = 64
    Private pbheight As Integer = 64
    Private f As Font
    ''' <summary>
    ''' Size of the single digit "4" measured in the Paint handler, used as the width of every digit
    ''' when sizing and centring thumbnail numbers.
    ''' </summary>
    Private fSize As SizeF
    ''' <summary>
    ''' One bitmap reused for every thumbnail: each getThumbnailBitmap call clears it, redraws it
    ''' and hands it to the thumbnail control.
    ''' </summary>
    Private b As Bitmap
    ''' <summary>
    ''' Must be created over b before getThumbnailBitmap is called and disposed after the batch;
    ''' each caller in this class does both.
    ''' </summary>
    Private g As Graphics
    Public picViewer As GdViewer

    Private pmySong As Song                      'current Song object
    Private mbEdit As Boolean    'whether new song or editing existing song
    Private pImagePath As String = ""            'currently selected image path
    ''' <summary>
    ''' Pages of the part on display, fetched from pPMParts by the part ID's string key.
    ''' </summary>
    Public pImages As PMPart              'current images collection
    ''' <summary>
    ''' Keyed by PartID.ToString, the key used by every lookup in this class.
    ''' </summary>
    Public pPMParts As Collection = New Collection 'current sheet music part collection
    Private pImageDir As String = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)       'sheet music directory
    Private mbSuccess As Boolean = False
    ''' <summary>
    ''' When False, DisplayPage only closes the image and pages-per-screen combo changes are not
    ''' counted as edits; it is False during LoadSettings and while chgpps refills the combo.
    ''' </summary>
    Private mbFirst As Boolean
    Private mbChanged As Boolean = False
    Private mbValid As Boolean = True
    Private pErrmsg As String = ""
    Private curMusicKey As SongKey
    Private pLanguage As Integer
    Private intDefaultDisplay As Integer
    ''' <summary>
    ''' Copied from the song in LoadSettings; Save shifts it when it clamps pages per screen and
    ''' writes it only when positive.
    ''' </summary>
    Private intimgtopage As Integer
    ''' <summary>
    ''' Pages per screen; 0 stands for all pages in setpps and is turned into 1 by Save,
    ''' setAddParams and updateMySong when pages exist.
    ''' </summary>
    Private pps As Integer
    Private prevLanguage As Integer
    Private intorigannotcount As Integer = 0
    Private intKeyIndex As Integer = 0
    Private strorigkey As String = ""
    Public Delegate Sub TagChangedEventHandler(sender As Object, e As TagEventArgs)
    Public Event Ontagchanged As TagChangedEventHandler
    Public mImageCtl As imagectl
    ''' <summary>
    ''' Running page total over all parts; each new page takes the next number as PageNoImg and
    ''' PageNoAnnot. Example: parts with 3 and 2 pages give 5, so the next added page is numbered 6.
    ''' </summary>
    Private pOrigPageTotal As Integer
    ''' <summary>
    ''' Index of the selected thumbnail, -1 when none is selected.
    ''' </summary>
    Private itemXsel As Integer = -1
    Private intPartID As Integer = 0        'index of current part
    Private intPartsIndex As Integer = 0    'collection index of current part
    Private intuserpart As Integer          'original user part
    Private mbPartsFirst As Boolean = True  'is parts changing
    Private colBitmaps As Collection = New Collection  'read in pages of current part for fast saves

    ''' <summary>
    ''' Shadows the control's Tag so that every assignment raises Ontagchanged with the new value;
    ''' the class stores "changed" here to flag edits, and hasChanges and Save read it as a string.
    ''' </summary>
    Public Overloads Property Tag() As Object
        Get
            Return MyBase.Tag
        End Get
        Set(ByVal Value As Object)
            MyBase.Tag = Value
            ' Fire the event.
            RaiseEvent Ontagchanged(Me, New TagEventArgs(Value))
        End Set
    End Property
    Sub New(thisEdit As Boolean, thisSong As Song)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mbEdit = thisEdit
        pmySong = thisSong
        ' Reads back through the mySong property, so pmySong must be assigned first.
        pps = mySong.ppsMusic
    End Sub
    Public Property errormessage As String Implements iSongEditorPanel.errormessage
        Get
            Return pErrmsg
        End Get
        Set(value As String)
            pErrmsg = value
        End Set
    End Property
    ''' <summary>
    ''' Any non-empty Tag forces mbChanged to True, so a flagged edit keeps reporting changes.
    ''' </summary>
    Public Function hasChanges() As Boolean Implements iSongEditorPanel.hasChanges
        If tag <> "" Then
            mbChanged = True
        End If
        Return mbChanged
    End Function
    ''' <summary>
    ''' An empty page list is invalid whatever mbValid says; mbValid becomes False when the Load
    ''' handler cannot find the picture library.
    ''' </summary>
    Public Function IsValid() As Boolean Implements iSongEditorPanel.IsValid
        If pImages.Count = 0 Then
            pErrmsg = "There are no music pages!"
            Return False
        Else
            Return mbValid
        End If
    End Function
    ''' <summary>
    ''' Resets Tag to "", which raises Ontagchanged twice. It then builds pPMParts in one of four
    ''' ways. An existing song with several parts loads them all from the database. An existing song
    ''' with one part reloads that part and copies it. A new song with parts uses its parts or
    ''' copies its Images. A new song without parts gets one default part for the user. Finally it
    ''' finds the current part, totals the pages and prepares the combos.
    ''' </summary>
    Public Sub LoadSettings() Implements iSongEditorPanel.LoadSettings
        tag = New Object
        tag = ""

        settoolstrip(tsMain)
        settablelayout(tlpMovePage, 1)

        'set font style
        fFamily = My.Settings.fontctl.FontFamily
        fstyle = FontStyle.Regular

        'set backcolour and forecolour
        With ThumbnailEx1
            .SetItemsFont(My.Settings.fontctl.FontFamily.Name, CurrentUser.ctlFontsize * 1.5, FontStyle.Regular)
            .BackColor = CurrentUser.controlBackColour
            .ThumbnailBackColor = CurrentUser.controlBackColour
            .ThumbnailForeColor = CurrentUser.controlForeColour
            .ForeColor = CurrentUser.controlForeColour
        End With
        Panel1.BackColor = CurrentUser.mainBackColour

        AutoLabel1.ForeColor = CurrentUser.controlForeColour

        intimgtopage = mySong.ImgToPage

        mbChanged = False
        pOrigPageTotal = 0

        'code for music edit
        Dim ppart As PMPart = Nothing

        If mbEdit Then
            'existing song.

            With pmySong
                ' Clamp pages per screen to the number of images, e.g. ppsMusic 4 with 3 images
                ' becomes 3.
                If .ppsMusic > .Images.Count Then
                    .ppsMusic = .Images.Count
                End If
            End With

            intPartID = mySong.PartID
            intuserpart = intPartID

            If mySong.PMParts.Count > 1 Then
                'get the collection of parts for the song
                pPMParts = VistaDBConn.getAllSongParts(mySong.SongID)
            Else
                ' The song's own part is found by the current part ID as string key, then reloaded
                ' from the database by that part's PartID.
                ppart = VistaDBConn.getSongPart(mySong, CType(mySong.PMParts.Item(intPartID.ToString), PMPart).PartID)
                Try
                    setthissongpart(ppart)
                Catch ex As Exception

                End Try
            End If

        Else
            'creating a new song
            If mySong.PMParts.Count > 0 Then
                With pmySong
                    If .ppsMusic > .Images.Count Then
                        .ppsMusic = .Images.Count
                    End If
                End With

                intPartID = pmySong.PartID
                intuserpart = intPartID

                If mySong.PMParts.Count > 1 Then
                    pPMParts = pmySong.PMParts
                Else
                    ppart = pmySong.Images

                    Try
                        setthissongpart(ppart)
                    Catch ex As Exception

                    End Try
                End If


                ' A new song that arrives with pages counts as changed so that Save writes its
                ' images.
                tag = "changed"
                mbChanged = True
            Else
                pPMParts = New Collection
                ppart = New PMPart
                ppart.PartID = CurrentUser.UserPartID
                Try
                    ' Name the part after the user's part from the shared parts list; if that key
                    ' is missing the part becomes ID 0 named "Default".
                    ppart.PMPartName = CType(dbConnections.PartsCol.Item(CurrentUser.UserPartID.ToString), PMPart).PMPartName
                Catch ex As Exception
                    ppart.PartID = 0
                    ppart.PMPartName = "Default"
                End Try

                ppart.ImageKey = mySong.EnglishMusicKey
                ppart.pageStart = 1
                pPMParts.Add(ppart, ppart.PartID.ToString)
                intPartID = ppart.PartID
                intuserpart = ppart.PartID
                mySong.Images = ppart
            End If

        End If
        mbPartsFirst = False
        ' The collection is 1-based while intPartsIndex is 0-based: the current part at position 2
        ' gives index 1. pOrigPageTotal sums pages over all parts.
        For i = 1 To pPMParts.Count
            ppart = pPMParts.Item(i)
            If ppart.PartID = intPartID Then
                intPartsIndex = i - 1
            End If
            pOrigPageTotal += ppart.Count
        Next
        mbPartsFirst = True

        pImages = pPMParts.Item(intPartID.ToString)
        intDefaultDisplay = mySong.defaultDisplay

        pLanguage = mySong.sLanguage
        prevLanguage = pLanguage

        setpps()

        mbFirst = False

        strorigkey = mySong.EnglishMusicKey
        ' If the thumbnails are not filled yet the move lists come out empty; tsbMovePage_Click
        ' refills them when their count differs from the page count.
        setMovecbo()

    End Sub
    ''' <summary>
    ''' Fills the pages-per-screen combo with "1" to the page count, or only "0" when pps is 0. It
    ''' rebuilds only when the item count differs from the page count. It selects pps, or the last
    ''' entry when pps exceeds the pages. Example: 5 pages and pps 7 give items 1 to 5 with "5"
    ''' selected.
    ''' </summary>
    Private Sub setpps()
        Dim i As Integer = pImages.Count

        If pps = 0 Then
            'All pages
            cbappsmusic.Items.Clear()
            cbappsmusic.Items.Add("0")
            cbappsmusic.Text = "0"
        Else
            If cbappsmusic.Items.Count <> i Then
                cbappsmusic.Items.Clear()
                For j = 1 To i
                    cbappsmusic.Items.Add(j.ToString)
                Next
                ' With zero pages the combo still gets a single "0" entry.
                If cbappsmusic.Items.Count = 0 Then
                    cbappsmusic.Items.Add("0")
                End If
                If pps = 0 Then
                    cbappsmusic.SelectedIndex = 0
                ElseIf cbappsmusic.Items.Count >= pps Then
                    cbappsmusic.Text = pps.ToString
                Else
                    cbappsmusic.SelectedIndex = cbappsmusic.Items.Count - 1
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Replaces pPMParts with a one-part collection holding a copy of ppart. Pages are renumbered
    ''' from 1 and tagged with intPartID, which callers set beforehand. PageNoAnnot is not among the
    ''' copied fields.
    ''' </summary>
    Private Sub setthissongpart(ppart As PMPart)
        pPMParts = New Collection
        Dim curPart As PMPart = New PMPart
        curPart.ImageKey = ppart.ImageKey
        curPart.PartID = ppart.PartID
        curPart.PMPartName = ppart.PMPartName
        curPart.pageStart = ppart.pageStart

        Dim pmp As MusicPage
        For i = 0 To ppart.Count - 1
            pmp = New MusicPage
            pmp.PageNoPart = i + 1
            pmp.PageNoImg = ppart.Item(i).PageNoImg
            pmp.thisImagePath = ppart.Item(i).thisImagePath
            pmp.pageJumpMark = ppart.Item(i).pageJumpMark
            pmp.JumpMarkType = ppart.Item(i).JumpMarkType
            pmp.pageAnnotPath = ppart.Item(i).pageAnnotPath
            pmp.PartId = intPartID
            curPart.Add(pmp)
        Next
        pPMParts.Add(curPart, curPart.PartID.ToString)
    End Sub

    Public Property mySong As Song Implements iSongEditorPanel.mySong
        Get
            Return pmySong
        End Get
        Set(ByVal value As Song)
            pmySong = value
        End Set
    End Property

    ''' <summary>
    ''' Chooses the part to record as the user's default and clamps pages per screen. For an
    ''' existing song it updates the user's part and the Songs row when they differ. It writes the
    ''' pages when Tag is "changed". On success a new song gets its user part saved, and intuserpart
    ''' takes the chosen value.
    ''' </summary>
    Public Sub Save(cmd As VistaDBCommand) Implements iSongEditorPanel.Save
        Dim musicKey As String
        musicKey = getEnglishChord(mySong.MusicKey)
        pErrmsg = ""

        Dim newintuserpart As Integer = 0

        ' If the current part is not the user's part, keep the user's part when it exists and has
        ' pages; a missing key throws and the current part is used instead.
        If intPartID <> intuserpart Then
            'if user part is different from current part.
            Try
                If CType(pPMParts.Item(intuserpart.ToString), PMPart) IsNot Nothing Then
                    If CType(pPMParts.Item(intuserpart.ToString), PMPart).Count > 0 Then
                        newintuserpart = intuserpart
                    End If
                End If
            Catch ex As Exception
                newintuserpart = intPartID
            End Try

        End If

        ' Also reached when current and user part are equal, since newintuserpart is still 0 then:
        ' e.g. both 3 with pages gives 3 here. A missing key falls back to the last part that has
        ' pages.
        If newintuserpart <> intuserpart Then
            Try
                If CType(pPMParts.Item(intPartID.ToString), PMPart) IsNot Nothing Then
                    If CType(pPMParts.Item(intPartID.ToString), PMPart).Count > 0 Then
                        newintuserpart = intPartID
                    End If
                End If
            Catch ex As Exception
                Dim intcount = pPMParts.Count
                For i = 1 To intcount
                    If CType(pPMParts.Item(i), PMPart).Count > 0 Then
                        newintuserpart = CType(pPMParts.Item(i), PMPart).PartID
                    End If
                Next
            End Try
        End If

        If pPMParts.Count = 0 Then
            pImages.Clear()
            pps = 0
        Else
            pImages = pPMParts.Item(newintuserpart.ToString)
            ' 0 (all pages) becomes 1 and imgtopage grows by one. When pps exceeds the pages,
            ' imgtopage drops by the difference: imgtopage 10, pps 4 and 3 pages give 9 and pps 3.
            If pps = 0 Then
                pps = 1
                intimgtopage += 1
            ElseIf pps > pImages.Count Then
                intimgtopage = intimgtopage - pps + pImages.Count
                pps = pImages.Count
            End If
        End If

        If mbEdit Then
            If newintuserpart <> intuserpart Then
                cmd.CommandText = 1
                cmd.CommandText = "Update UserSongParts set PartID = " & newintuserpart & " where userID = " & CurrentUser.userID & " and SongID = " & mySong.SongID
                cmd.ExecuteNonQuery()
            End If
            'end of check for part change on existing song
            If pps <> mySong.ppsMusic Or intimgtopage <> mySong.OrigImgToPage Or intDefaultDisplay <> mySong.defaultDisplay Then
                With cmd
                    .CommandType = CommandType.Text
                    If intimgtopage > 0 Then
                        .CommandText = "Update Songs set maintdate = GETDATE(), imgtopage = " & intimgtopage & ", ppsmusic = " & pps & ", DefaultDisplay = " & intDefaultDisplay & " where SongID = " & mySong.SongID
                    Else
                        .CommandText = "Update Songs set maintdate = GETDATE(), ppsmusic = " & pps & ", DefaultDisplay = " & intDefaultDisplay & " where SongID = " & mySong.SongID
                    End If
                    ' Exactly one affected row counts as success; any other count sets a localized
                    ' error, which also skips the page write below.
                    If .ExecuteNonQuery <> 1 Then
                        pErrmsg = langMusicEditor("Cannot update song with sheet music changes")
                    Else
                        pErrmsg = ""
                    End If
                End With
            End If
        End If

        ' Pages are rewritten only with no earlier error and Tag equal to "changed" in any letter
        ' case; UpdateImages returns an error text, empty meaning success.
        If pErrmsg = "" And tag.ToString.ToLower = "changed" Then
            Try
                pErrmsg = VistaDBConn.UpdateImages(cmd, mySong.SongID, pPMParts, mySong, mySong.MusicKey, musicKey)
            Catch ex As Exception
                pErrmsg = ex.Message
            End Try
        End If
        If pErrmsg = "" Then
            If Not mbEdit Then
                'creating a new song. Set default part for user
                dbConnections.saveUserSongPart(mySong.SongID, newintuserpart, CurrentUser.userID)
            End If
            intuserpart = newintuserpart
        End If
    End Sub
    ''' <summary>
    ''' Creates the viewer if needed and disables page buttons until a page is shown. If the picture
    ''' folder is missing it marks the panel invalid and stops before filling thumbnails. Otherwise
    ''' it fills them once and selects the first.
    ''' </summary>
    Private Sub EditMusic_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        If picViewer Is Nothing Then
            createViewer()
        End If

        mbChanged = False
        checkpicfolder()
        enablePageEdit(False)
        ThumbnailEx1.AllowDrop = True
        ThumbnailEx1.OwnDrop = True
        If My.Computer.FileSystem.DirectoryExists(picFolder) = False Then
            ShowMessageBox("Cannot display or save sheet music because the sheet music library cannot be found", "Missing sheet music library", "OK", "")
            mbValid = False
            Exit Sub
        End If

        If ThumbnailEx1.ItemCount = 0 Then
            setCurPart()
        End If

        ' Must be True before SelectItem so that the resulting selection event lets DisplayPage
        ' show the page instead of only closing the image.
        mbFirst = True
        If ThumbnailEx1.ItemCount > 0 Then
            itemXsel = 0
            ThumbnailEx1.SelectItem(0)
        End If
    End Sub

#Region "Music display code"

    ''' <summary>
    ''' Rebuilds the thumbnail strip for the current part. Each item is first added from a
    ''' placeholder image file, then its bitmap is replaced by the drawn page number. The tag holds
    ''' the 0-based index. DoEvents keeps the window responsive, and any exception ends the loop
    ''' silently.
    ''' </summary>
    Private Sub setCurPart()
        'set up thumbnails
        ThumbnailEx1.ClearAllItems()
        ThumbnailEx1.AllowMoveItems = True
        Try 'open each image in thumbnail list
            pImages = pPMParts.Item(intPartID.ToString)
            If pImages.Count > 0 Then 'if any exist
                getThumbnailSize()
                g = Graphics.FromImage(b)
                For i = 0 To pImages.Count - 1
                    ThumbnailEx1.AddItemFromFile(VistaDBConn.strbasedir & "\Symbols\accents\55staccato.png")
                    getThumbnailBitmap(i)
                    ThumbnailEx1.SetItemTag(i, i.ToString) 'picture page number
                    ThumbnailEx1.SetItemText(i, i + 1.ToString)  'index number
                    Application.DoEvents()
                Next
                g.Dispose()
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Draws the 1-based page number centred on the shared bitmap: X = (pbwidth - digit width ×
    ''' digits) \ 2, e.g. width 40, digit width 12 and page 10 give (40 - 24) \ 2 = 8. Needs g open
    ''' over b.
    ''' </summary>
    Private Sub getThumbnailBitmap(i As Integer)
        Dim intn As String = (i + 1).ToString
        Try
            g.Clear(CurrentUser.controlBackColour)
            X = (pbwidth - (fSize.Width * intn.Length)) \ 2
            g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
            g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            Using br As New SolidBrush(CurrentUser.controlForeColour)
                g.DrawString(intn, f, br, X, Y)
            End Using
            ThumbnailEx1.SetItemBitmap(i, b)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Width is (digit width + 2) × digits in the page count: digit width 12 and 120 pages give 14
    ''' × 3 = 42. A new bitmap replaces b, so g has to be recreated afterwards.
    ''' </summary>
    Private Sub getThumbnailSize()
        pbwidth = CInt((fSize.Width + 2) * (pImages.Count.ToString.Length))
        ThumbnailEx1.ThumbnailSize = New Size(pbwidth, pbheight)
        b = New Bitmap(pbwidth, pbheight)
    End Sub
#End Region


#Region "Image add"
    Public Sub AddToList() Implements iSongEditorPanel.AddToList 'needed by iSongEditor
    End Sub
    Public Sub RemoveFromList() Implements iSongEditorPanel.RemoveFromList 'needed by iSongEditor
    End Sub
    ''' <summary>
    ''' Lets the user pick a PDF and opens the PDF import dialog modally, starting after the current
    ''' page count, with this form as parent; errors show in a message box.
    ''' </summary>
    Public Sub openPDF()
        Dim fd As New OpenFileDialog
        Try
            Dim fpath As String
            With fd
                .Filter = "Pdf files(*.pdf)|*.pdf"
                .FilterIndex = 1
                .AddExtension = True

                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    'check file type
                    fpath = .FileName
                    If fpath = "" Then
                        Exit Sub
                    End If
                    Dim ext = My.Computer.FileSystem.GetFileInfo(.FileName).Extension.ToLower
                Else
                    Exit Sub
                End If
            End With

            Dim ni = New MusicImportPDF(fpath)
            ni.intStartPageNo = pImages.Count
            ni.activeParent = Me.FindForm
            ni.ShowDialog()
        Catch ex As Exception
            gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
        End Try
    End Sub
#End Region
    Public Sub smScan_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub tsbDuplicatePage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDuplicatePage.Click
        duplicatePage()

    End Sub
#Region "Page number edit"
    ''' <summary>
    ''' Rebuilds the pages-per-screen combo from the thumbnail count after a page is added or
    ''' deleted. It keeps the previous numeric choice when it still fits; otherwise it takes the
    ''' last entry, or the first when the old value was 0 or not numeric. Example: old "4" with 3
    ''' pages selects "3". mbFirst ends True whatever it was before.
    ''' </summary>
    Private Sub chgpps()
        'when page is added or deleted
        '   resets the value for pages per screen
        Dim p As Integer
        Dim i As Integer = ThumbnailEx1.ItemCount
        Dim e As Integer = 0
        mbFirst = False
        If IsNumeric(cbappsmusic.Text) Then
            e = CInt(cbappsmusic.Text)
        End If

        cbappsmusic.Items.Clear()

        If i = 0 Then
            cbappsmusic.Items.Add("0")
            cbappsmusic.Text = "0"
        Else

            ' After the Clear above the combo is empty while i is positive, so this branch always
            ' rebuilds.
            If cbappsmusic.Items.Count <> i Then
                For p = 1 To i
                    cbappsmusic.Items.Add(p.ToString)
                Next
                If cbappsmusic.Items.Count = 0 Then
                    cbappsmusic.Items.Add("0")
                End If
                If e = 0 Then
                    cbappsmusic.SelectedIndex = 0
                ElseIf cbappsmusic.Items.Count >= e Then
                    cbappsmusic.Text = e.ToString
                Else
                    cbappsmusic.SelectedIndex = cbappsmusic.Items.Count - 1
                End If
            End If
        End If
        mbFirst = True
    End Sub
 
    ''' <summary>
    ''' Counts as an edit only when mbFirst is True, so refills done in code are not flagged.
    ''' </summary>
    Private Sub cbappsmusic_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbappsmusic.SelectedIndexChanged
        If mbFirst Then
            mbChanged = True
            If tag = "" Then
                tag = "changed"
            End If
        End If
    End Sub

#End Region
#Region "Image display"
    ''' <summary>
    ''' Stores the default display mode; intChg of 1 also flags the song as changed.
    ''' </summary>
    Public Sub changeDefDisplay(intDefDisplay As Integer, intChg As Integer)
        intDefaultDisplay = intDefDisplay
        If intChg = 1 Then
            'something has changed
            mbChanged = True
            If tag = "" Then
                tag = "changed"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds an imagectl over the display panel and uses its GdViewer, filling the panel and
    ''' zoomed to fit, with annotation editing off.
    ''' </summary>
    Private Sub createViewer()
        mImageCtl = New imagectl(0, PnlDisplayImg.Height, PnlDisplayImg, 1)
        picViewer = mImageCtl.mypb
        mImageCtl.intExtraWidth = 0
        picViewer.Dock = DockStyle.Fill
        picViewer.SetZoomFitViewer()
        picViewer.DocumentAlignment = CType(4, ViewerDocumentAlignment)
        picViewer.MouseMode = CType(1, ViewerMouseMode)
        mImageCtl.AnnotateMe = False

        picViewer.BackColor = CurrentUser.mainBackColour
    End Sub

    ''' <summary>
    ''' When mbFirst is True, it clears the previous image and, if the thumbnail at itemXsel is
    ''' selected, loads that page file from picFolder. The page is recoloured with the user's
    ''' colours when music colouring is on and the background name differs from "ffffffff". A page
    ''' annotation file in the Annotations subfolder is loaded if present. Edit buttons are enabled
    ''' only when a page was shown.
    ''' </summary>
    Public Sub DisplayPage()
        If mbFirst Then
            Try
                If picViewer Is Nothing Then
                    createViewer()
                Else
                    CloseImage()
                End If

                If ThumbnailEx1.GetItemSelectState(itemXsel) Then
                    mImageCtl.AnnotLoaded = False
                    mImageCtl.UseMusicColour = CurrentUser.MusicColour
                    If CurrentUser.userRTFColour.BackColour.Name <> "ffffffff" And (CurrentUser.MusicColour) Then
                        picViewer.BackColor = CurrentUser.controlBackColour
                        mImageCtl.DisplaySinglePicImageDocked(picFolder & "\" & pImages.Item(itemXsel).thisImagePath, CurrentUser.ColThreshold, CurrentUser.userRTFColour.Textcol, CurrentUser.userRTFColour.BackColour)
                    Else
                        mImageCtl.DisplaySinglePicImageDocked(picFolder & "\" & pImages.Item(itemXsel).thisImagePath, 0, CurrentUser.userRTFColour.Textcol, Color.White)
                    End If

                    mImageCtl.songPageNo = pImages.Item(itemXsel).PageNoAnnot
                    mImageCtl.AnnotPath = pImages.Item(itemXsel).pageAnnotPath
                    If mImageCtl.AnnotPath <> "" Then
                        Dim annotPath As String = picFolder & "\Annotations\" & mImageCtl.AnnotPath
                        Try
                            If My.Computer.FileSystem.FileExists(annotPath) Then
                                mImageCtl.mypb.LoadAnnotationsFromXMP(annotPath)
                                mImageCtl.AnnotLoaded = True
                            End If
                        Catch

                        End Try
                    End If
                    enablePageEdit(True)
                Else
                    enablePageEdit(False)
                End If
            Catch ex As Exception
                enablePageEdit(False)
                ShowMessageBox(ex.Message, "Error", "OK", "")
            End Try
        Else
            CloseImage()
        End If
    End Sub
    Private Sub enablePageEdit(bval As Boolean)
        tsbEdit.Enabled = bval
        tsbDeletePage.Enabled = bval
        tsbDuplicatePage.Enabled = bval
        tsbMovePage.Enabled = bval
    End Sub
    ''' <summary>
    ''' Does nothing when no viewer has been created yet.
    ''' </summary>
    Public Sub CloseImage()
        If mImageCtl IsNot Nothing Then
            mImageCtl.clearImage()
            mImageCtl.AnnotLoaded = False
        End If
    End Sub

#End Region
    ''' <summary>
    ''' Routes each path through addPage, so thumbnails, combos and the change flag update page by
    ''' page.
    ''' </summary>
    Public Sub addPDFPages(newImages As List(Of String))
        'add pages
        For Each Image As String In newImages
            addPage(Image)
        Next

    End Sub

    ''' <summary>
    ''' Adds pages to the data only, with no thumbnails or change flag. It creates default part 0
    ''' when there are no parts. Example: 2 pages in the part and a total of 5 give the new page
    ''' PageNoPart 3 and PageNoImg 6.
    ''' </summary>
    Public Sub addNewPDFpages(newImages As List(Of String))
        If pPMParts.Count = 0 Then
            Dim curPart As New PMPart
            curPart.PartID = 0
            curPart.PMPartName = "Default"
            curPart.ImageKey = mySong.EnglishMusicKey
            curPart.pageStart = 1
            pPMParts.Add(curPart, "0")
            intPartID = 0
            pImages = curPart
            mbPartsFirst = False
            mbPartsFirst = True
        End If
        For Each Image As String In newImages
            pOrigPageTotal += 1
            Dim newMusicPage As New MusicPage
            newMusicPage.thisImagePath = Image
            newMusicPage.PageNoPart = pImages.Count + 1
            newMusicPage.PageNoImg = pOrigPageTotal
            newMusicPage.PageNoAnnot = pOrigPageTotal
            newMusicPage.pageAnnotPath = ""
            newMusicPage.pageJumpMark = ""
            newMusicPage.JumpMarkType = 0
            newMusicPage.PartId = intPartID
            pImages.Add(newMusicPage)
        Next

    End Sub

    ''' <summary>
    ''' Appends a page to the current part and adds its thumbnail. When the page count gains a digit
    ''' (9 to 10) the wider size redraws every thumbnail; otherwise only the new one is drawn. It
    ''' then flags the change, rebuilds the pages-per-screen combo and selects the new page, which
    ''' displays it. Errors are ignored.
    ''' </summary>
    Private Sub addPage(strfname As String)
        'add new page
        Try
            If pPMParts.Count = 0 Then
                Dim curPart As New PMPart
                curPart.PartID = 0
                curPart.PMPartName = "Default"
                curPart.ImageKey = mySong.EnglishMusicKey
                curPart.pageStart = 1
                pPMParts.Add(curPart, "0")
                intPartID = 0
                pImages = curPart
                mbPartsFirst = False
                mbPartsFirst = True
            End If
            Dim index As Integer
            pOrigPageTotal += 1
            Dim newMusicPage As New MusicPage
            newMusicPage.thisImagePath = strfname
            newMusicPage.PageNoPart = pImages.Count + 1
            newMusicPage.PageNoImg = pOrigPageTotal
            newMusicPage.PageNoAnnot = pOrigPageTotal
            newMusicPage.pageAnnotPath = ""
            newMusicPage.pageJumpMark = ""
            newMusicPage.JumpMarkType = 0
            newMusicPage.PartId = intPartID
            pImages.Add(newMusicPage)

            ThumbnailEx1.AddItemFromFile(VistaDBConn.strbasedir & "\Symbols\accents\55staccato.png")
            index = ThumbnailEx1.ItemCount - 1
            ' b is still Nothing when the first page goes into an empty part, since setCurPart
            ' then skipped getThumbnailSize.
            If b Is Nothing Then
                getThumbnailSize()
            End If

            If pbwidth <> CInt((fSize.Width + 2) * (pImages.Count.ToString.Length)) Then
                getThumbnailSize()
                g = Graphics.FromImage(b)

                For i = 0 To index
                    getThumbnailBitmap(i)
                Next
            Else
                g = Graphics.FromImage(b)
                getThumbnailBitmap(index)
            End If

            g.Dispose()

            ThumbnailEx1.SetItemText(index, newMusicPage.PageNoPart.ToString) 'index number
            ' Unlike setCurPart's index tag, the tag here is the page's image number.
            ThumbnailEx1.SetItemTag(index, pOrigPageTotal.ToString) 'picture page number
            ThumbnailEx1.EnsureVisibleItem(index)        'make sure last item is displayed
            mbChanged = True
            If tag = "" Then
                tag = "changed"
            End If
            chgpps()
            ThumbnailEx1.SelectItem(index)
        Catch ex As Exception

        End Try
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Copies the selected page's file to a new png in picFolder, named from the current time to
    ''' the second with "_1" added if that name exists, and adds it as a page. Needs a page loaded
    ''' in the viewer.
    ''' </summary>
    Private Sub duplicatePage()
        If ThumbnailEx1.GetItemSelectState(itemXsel) Then
            Try
                If picViewer.PageCount = 0 Then
                    Exit Sub
                End If
                Cursor = Cursors.WaitCursor
                fName = "PM5_modify_" & Format(Now, "yyMMdd_hh_mm_ss")
                If My.Computer.FileSystem.FileExists(picFolder & "\" & fName & ".png") Then
                    fName = fName & "_1"
                End If
                fName = fName & ".png"

                My.Computer.FileSystem.CopyFile(picFolder & "\" & pImages.Item(itemXsel).thisImagePath, picFolder & "\" & fName)
                addPage(fName)

            Catch ex As Exception
                Cursor = Cursors.Default
                ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
            End Try
            Cursor = Cursors.Default
        Else
            ShowMessageBox("Please select the page you want to duplicate!", "No page selected", "OK", "")
        End If
    End Sub


    ''' <summary>
    ''' Passes the selected page's path to the image editor through editImagePath. On OK, gAddImage
    ''' decides whether the returned path becomes a new page or replaces the page's path and is
    ''' redisplayed; on any other result the page is only redisplayed.
    ''' </summary>
    Private Sub tsbEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEdit.Click
        If itemXsel >= 0 Then
            editImagePath = pImages.Item(itemXsel).thisImagePath
            Dim edit As New EditImage
            Try
                With edit
                    .BringToFront()
                    .ShowDialog()
                    If .DialogResult = Windows.Forms.DialogResult.OK Then
                        If gAddImage Then
                            addPage(editImagePath)
                        Else
                            'update
                            pImages.Item(itemXsel).thisImagePath = editImagePath
                            DisplayPage()
                        End If
                        mbChanged = True
                        If tag = "" Then
                            tag = "changed"
                        End If
                    Else
                        DisplayPage() 'saving failed
                    End If
                End With
            Catch

            End Try
        End If
    End Sub

#Region "Thumbnail code"
    ''' <summary>
    ''' The control has already moved the thumbnail; MovePage brings the page list and numbers into
    ''' line.
    ''' </summary>
    Private Sub ThumbnailEx1_ItemMoved(ByVal srcIdx As Integer, ByVal dstIdx As Integer) Handles ThumbnailEx1.ItemMoved
        MovePage(srcIdx, dstIdx)

    End Sub
    ''' <summary>
    ''' Relabels thumbnails over the moved range, moves the page in pImages, and resets PageNoPart
    ''' over the same range, since only pages between source and target shift. Example: moving index
    ''' 4 to 1 steps backwards and labels items 4, 3, 2, 1 as 5, 4, 3, 2.
    ''' </summary>
    Private Sub MovePage(srcIdx As Integer, dstIdx As Integer)
        If srcIdx = dstIdx Then
            Exit Sub
        End If
        Dim intdir As Integer = 1
        Dim intV As Integer
        If srcIdx > dstIdx Then
            intdir = -1
        Else
            intdir = 1
        End If

        If Me.ThumbnailEx1.ItemCount > 0 Then
            'first change numbers
            g = Graphics.FromImage(b)
            For i = srcIdx To dstIdx Step intdir
                intV = i

                ThumbnailEx1.SetItemText(i, (i + 1).ToString)

                getThumbnailBitmap(intV)
            Next
            g.Dispose()

        End If

        pImages.Move(srcIdx, dstIdx)
        For i = srcIdx To dstIdx Step intdir
            pImages.Item(i).PageNoPart = i + 1
        Next

        'reorder images
        mbChanged = True
        If tag = "" Then
            tag = "changed"
        End If

        lblMovePage.Text = "Move page " & (dstIdx + 1).ToString
    End Sub
    ''' <summary>
    ''' Tracks the selected index and shows the page; a deselection sets -1 so later actions do
    ''' nothing.
    ''' </summary>
    Private Sub ThumbnailEx1_ItemSelectionChanged(ByVal Idx As Integer, ByVal Selected As Boolean) Handles ThumbnailEx1.ItemSelectionChanged
        'When a thumbnail is selected
        If Selected Then
            itemXsel = Idx
            If itemXsel >= 0 Then
                If itemXsel <= ThumbnailEx1.ItemCount - 1 Then
                    Try
                        DisplayPage()
                    Catch ex As Exception

                    End Try
                End If
            End If
        Else
            itemXsel = -1
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Removes the selected page from pImages and the strip, then trims the move lists. It selects
    ''' the previous page, or the first, or closes the viewer when none remain. Numbers from the
    ''' removed position on are relabelled. Example: deleting index 2 of 5 selects index 1 and
    ''' renumbers indexes 2 and 3 as pages 3 and 4.
    ''' </summary>
    Private Sub tsbDeletePage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDeletePage.Click
        If itemXsel >= 0 Then
            If itemXsel <= ThumbnailEx1.ItemCount - 1 Then
                Dim pos As Integer = itemXsel
                Try
                    If ThumbnailEx1.GetItemSelectState(itemXsel) Then
                        pImages.RemoveAt(itemXsel)

                        'highlight next page
                        ThumbnailEx1.RemoveItem(itemXsel)
                        ' Each move list loses an entry only when it holds more entries than pages
                        ' now remain.
                        If cbAfter.Items.Count > pImages.Count Then
                            cbAfter.Items.RemoveAt(pImages.Count - 1)
                        End If
                        If cbBefore.Items.Count > pImages.Count Then
                            cbBefore.Items.RemoveAt(pImages.Count - 1)
                        End If


                        'change after removal of item
                        If pos > 0 Then
                            ThumbnailEx1.SelectItem(pos - 1)
                        ElseIf ThumbnailEx1.ItemCount > 0 Then
                            ThumbnailEx1.SelectItem(0)
                        Else
                            CloseImage()
                        End If
                        If ThumbnailEx1.ItemCount > 0 Then
                            g = Graphics.FromImage(b)
                            For i = pos To ThumbnailEx1.ItemCount - 1
                                ThumbnailEx1.SetItemText(i, (i + 1).ToString)
                                getThumbnailBitmap(i)
                                pImages.Item(i).PageNoPart = i + 1
                            Next
                            g.Dispose()
                        End If

                    End If
                Catch ex As Exception

                End Try
                mbChanged = True
                chgpps()
                If tag = "" Then
                    tag = "changed"
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Copies each chosen file from outside picFolder into it under a unique name. Files over 1 MB
    ''' pass through imagectl.getImagename, which may return another image name; results still over
    ''' 1 MB are listed in a warning. Files already in picFolder are used where they are. Each file
    ''' becomes a page through addPage, and then the last page is shown.
    ''' </summary>
    Public Sub ImportImage()
        Dim fd As New OpenFileDialog
        Try
            'This is an image file
            Dim fpath As String
            Dim fname As String
            With fd
                .Filter = "Picture files(*.bmp;*.jpg;*.gif;*.png;*.tif;*.tiff;*.fh)|*.bmp;*.jpg;*.gif;*.png;*.tif;*.tiff;*.fh"
                .FilterIndex = 1
                .AddExtension = True

                .RestoreDirectory = True
                .Multiselect = True

                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Dim mybuff As String = ""
                    For Each thisimage In .FileNames
                        Dim J() As String
                        Dim fExists As Boolean = False
                        fname = System.IO.Path.GetFileName(thisimage)
                        fpath = System.IO.Path.GetDirectoryName(thisimage)

                        'check that file is not already in pictures folder
                        If fpath <> picFolder Then
                            Dim ext As String

                            'Check if fname already exists on disk
                            If My.Computer.FileSystem.FileExists(picFolder & "\" & fname) Then
                                fExists = True
                                Dim intSuffix = 0
                                ext = ""
                                ' Only the last two dot-separated parts are kept: "a.b.png" gives
                                ' name "b" and extension ".png".
                                J = Split(fname, ".")
                                If J.Length >= 2 Then
                                    ext = "." & J(J.Length - 1)
                                    fname = J(J.Length - 2)
                                End If
                                ' Try suffixes upward: if "song.png" and "song_1.png" exist, the
                                ' copy becomes "song_2.png".
                                Do While fExists
                                    intSuffix += 1
                                    If Not My.Computer.FileSystem.FileExists(picFolder & "\" & fname & "_" & intSuffix.ToString & ext) Then
                                        fname = fname & "_" & intSuffix.ToString & ext
                                        fExists = False
                                    End If
                                Loop
                            End If

                            'copy the file to picures if not already there
                            Dim finfo = My.Computer.FileSystem.GetFileInfo(thisimage)
                            ext = finfo.Extension
                            ' 1048576 bytes is 1 MB; getImagename returning "" means the original
                            ' file is copied unchanged.
                            If finfo.Length / 1048576 > 1 Then
                                Dim mypic As New imagectl
                                Dim newimage As String = mypic.getImagename(thisimage, picFolder, fname, ext)
                                If newimage = "" Then
                                    My.Computer.FileSystem.CopyFile(thisimage, picFolder & "\" & fname)
                                    mybuff = mybuff & vbCrLf & fname
                                Else
                                    fname = newimage
                                    If My.Computer.FileSystem.GetFileInfo(picFolder & "\" & fname).Length / 1048576 > 1 Then
                                        mybuff = mybuff & vbCrLf & fname
                                    End If
                                End If
                            Else
                                My.Computer.FileSystem.CopyFile(thisimage, picFolder & "\" & fname)
                            End If
                        End If
                        addPage(fname)
                    Next
                    If mybuff <> "" Then
                        ShowMessageBox(langMusicEditor("The following images are over 1MB. This may result in slow page loading.") & vbCrLf & mybuff, langMusicEditor("Large file size"), "OK", "")
                    End If
                    ' Shows the last page directly without selecting its thumbnail; songPageNo
                    ' takes PageNoImg here, whereas DisplayPage uses PageNoAnnot.
                    If ThumbnailEx1.ItemCount > 0 Then
                        itemXsel = ThumbnailEx1.ItemCount - 1
                        Try
                            mImageCtl.AnnotLoaded = False
                            mImageCtl.UseMusicColour = CurrentUser.MusicColour
                            If CurrentUser.controlBackColour <> Color.White And (CurrentUser.MusicColour) Then
                                picViewer.BackColor = CurrentUser.controlBackColour
                                mImageCtl.DisplaySinglePicImageDocked(picFolder & "\" & pImages.Item(itemXsel).thisImagePath, CurrentUser.ColThreshold, CurrentUser.controlForeColour, CurrentUser.controlBackColour)
                            Else
                                mImageCtl.DisplaySinglePicImageDocked(picFolder & "\" & pImages.Item(itemXsel).thisImagePath, 0, CurrentUser.controlForeColour, Color.White)
                            End If
                            picViewer.ZoomMode = CType(2, ViewerZoomMode)
                            mImageCtl.songPageNo = pImages.Item(itemXsel).PageNoImg
                            mImageCtl.AnnotPath = ""
                            Application.DoEvents()
                        Catch ex As Exception

                        End Try
                    End If
                Else
                    Exit Sub
                End If
            End With
        Catch ex As Exception
            ShowMessageBox(ex.Message, "Error", "OK", "")
        End Try

    End Sub

    ''' <summary>
    ''' SelectMusicInput sets the shared MusicImportType: 1 opens a PDF, 2 a scan, 4 image files; 3
    ''' and other values do nothing, and 0 or Cancel returns at once.
    ''' </summary>
    Public Sub addnewpage()
        Dim si = New SelectMusicInput()
        si.ShowDialog()
        If MusicImportType = 0 Or si.DialogResult = Windows.Forms.DialogResult.Cancel Then Exit Sub
        Select Case MusicImportType
            Case 3
            Case 1
                openPDF()
            Case 2
                ImportScan()
            Case 4
                ImportImage()
                Exit Sub
            Case Else
                Exit Sub
        End Select
    End Sub
    ''' <summary>
    ''' Opens the scanning dialog modally, starting after the current page count, with this form as
    ''' parent.
    ''' </summary>
    Private Sub ImportScan()
        Dim si As New Scanning
        si.intStartPageNo = pImages.Count
        si.activeParent = Me.FindForm
        si.ShowDialog()
    End Sub
#Region "Page add"
    Private Sub tsbAddPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAddPage.Click
        addnewpage()
    End Sub


    Public Sub changeIndex() Implements iSongEditorPanel.changeIndex

    End Sub
#End Region
    ''' <summary>
    ''' Fills the insert parameters for a new song; with pages present, pages per screen of 0 is
    ''' stored as 1.
    ''' </summary>
    Public Sub setAddParams(cmd As VistaDBCommand) Implements iSongEditorPanel.setAddParams
        With cmd
            If ThumbnailEx1.ItemCount > 0 And pps = 0 Then pps = 1
            .Parameters.Item("@ppsMusic").Value = pps
            .Parameters.Item("@musicKey").Value = mySong.MusicKey
        End With
    End Sub

    ''' <summary>
    ''' Writes the panel's settings into the cached Song keyed by SongID string. PartID takes
    ''' intuserpart as updated by Save, and Images is rebuilt as a new PMPart holding the current
    ''' part's pages.
    ''' </summary>
    Public Sub updateMySong() Implements iSongEditorPanel.updateMySong
        If ThumbnailEx1.ItemCount > 0 And pps = 0 Then pps = 1
        With CType(curSongs.Item(mySong.SongID.ToString), Song)
            .ppsMusic = pps
            .defaultDisplay = intDefaultDisplay
            .PMParts = pPMParts
            .PartID = intuserpart
            .Images = New PMPart
            With .Images
                For i = 0 To pImages.Count - 1
                    .Add(pImages.Item(i))
                Next
            End With
        End With
    End Sub
#Region "Preview"
    ''' <summary>
    ''' Builds a throwaway Song for the full-screen editor form with display mode 1 and the current
    ''' pages per screen. It holds the current part's pages up to the thumbnail count and is shown
    ''' maximised and on top.
    ''' </summary>
    Private Sub PreviewFS()
        If itemXsel >= 0 Then
            With EditorFullScreen
                If pImages.Count > 0 Then 'if any exist
                    .lblFocus.BackColor = CurrentUser.controlBackColour
                    .BackColor = CurrentUser.controlBackColour

                    .mySong = New Song
                    .mySong.curDisplay = 1
                    .mySong.ppsMusic = pps
                    EditorFullScreen.mySong.Images = New PMPart
                    Dim ppaths As MusicPage
                    For i = 0 To ThumbnailEx1.ItemCount - 1
                        ppaths = pImages.Item(i)
                        EditorFullScreen.mySong.Images.Add(pImages.Item(i))
                    Next
                    .WindowState = FormWindowState.Maximized
                    .TopMost = True
                    .Show()
                End If
            End With
        End If
    End Sub
    Private Sub tsbPreview_Click(sender As Object, e As EventArgs) Handles tsbPreview.Click

        PreviewFS()
    End Sub
#End Region
    ''' <summary>
    ''' Recreates the thumbnail font each paint at 1.5 × the user's size, in World units, and
    ''' measures one digit. pbheight = height + 4 and Y = 2 + ((pbheight - height) \ 2): height 20
    ''' gives 24 and 4. Before the first paint fSize is empty, so widths work out to 2 per digit.
    ''' </summary>
    Private Sub EditMusic_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        If f IsNot Nothing Then f.Dispose()
        f = New Font(My.Settings.fontctl.FontFamily.Name, CurrentUser.ctlFontsize * 1.5, FontStyle.Regular, GraphicsUnit.World)
        fSize = e.Graphics.MeasureString("4", f, LayoutSizeF, StringFormat)
        pbheight = CInt(fSize.Height + 4)
        Y = CInt(2 + ((pbheight - fSize.Height) \ 2))
    End Sub

#Region "Move page"
    Private Sub btnCloseMove_Click(sender As Object, e As EventArgs) Handles btnCloseMove.Click
        popupMove.HidePopup()
    End Sub

    ''' <summary>
    ''' Needs at least two pages and a valid selection; the move popup is centred when it fits
    ''' inside the panel, else placed at 10,10.
    ''' </summary>
    Private Sub tsbMovePage_Click(sender As Object, e As EventArgs) Handles tsbMovePage.Click
        If pImages.Count < 2 Then Exit Sub
        If itemXsel < 0 Then Exit Sub
        If itemXsel > ThumbnailEx1.ItemCount - 1 Then Exit Sub

        If pImages.Count <> cbAfter.Items.Count Then setMovecbo()

        lblMovePage.Text = "Move page " & (itemXsel + 1).ToString

        If popupMove.Width < Me.Width And popupMove.Height < Me.Height Then
            Dim popupX = (Me.Width - Me.popupMove.Width) / 2
            Dim popupY = (Me.Height - Me.popupMove.Height) / 2
            popupMove.ShowPopup(New Point(popupX, popupY))
        Else
            popupMove.ShowPopup(New Point(10, 10))
        End If
    End Sub
    ''' <summary>
    ''' True while the move lists are filled or a page is moved, so their SelectedIndexChanged
    ''' handlers do not start another move.
    ''' </summary>
    Private mbFirstMove As Boolean = True
    ''' <summary>
    ''' cbAfter lists pages 1 to n-1 and cbBefore pages 2 to n, so with 4 pages they hold
    ''' "1","2","3" and "2","3","4".
    ''' </summary>
    Private Sub setMovecbo()
        mbFirstMove = True
        cbAfter.Items.Clear()
        cbBefore.Items.Clear()
        For i = 1 To ThumbnailEx1.ItemCount
            If i <> ThumbnailEx1.ItemCount Then
                cbAfter.Items.Add(i.ToString)
            End If
            If i <> 1 Then
                cbBefore.Items.Add(i.ToString)
            End If
        Next
        If cbAfter.Items.Count > 0 Then cbAfter.SelectedIndex = 0
        If cbBefore.Items.Count > 0 Then cbBefore.SelectedIndex = 0
        mbFirstMove = False
    End Sub
    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        If itemXsel <= 0 Then Exit Sub
        MoveThisPage(itemXsel, itemXsel - 1)
    End Sub

    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        If itemXsel >= ThumbnailEx1.ItemCount - 1 Then Exit Sub
        MoveThisPage(itemXsel, itemXsel + 1)
    End Sub
    Private Sub btnStart_Click(sender As Object, e As EventArgs) Handles btnStart.Click
        If itemXsel <= 0 Then Exit Sub
        MoveThisPage(itemXsel, 0)
    End Sub

    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        If itemXsel >= ThumbnailEx1.ItemCount - 1 Then Exit Sub
        MoveThisPage(itemXsel, ThumbnailEx1.ItemCount - 1)
    End Sub

    Private Sub btnAfter_Click(sender As Object, e As EventArgs) Handles btnAfter.Click
        MoveAfter()

    End Sub
    Private Sub btnBefore_Click(sender As Object, e As EventArgs) Handles btnBefore.Click
        moveBefore()

    End Sub
    ''' <summary>
    ''' Turns an "after page" choice into a target index. Example: 5 pages, page 1 selected, after
    ''' "3" (index 2) drops to 1 and moves to index 2, giving 2,3,1,4,5. Page 5 after "2" moves to
    ''' index 2, giving 1,2,5,3,4.
    ''' </summary>
    Private Sub MoveAfter()
        If cbAfter.SelectedIndex < 0 Then Exit Sub

        Dim isel As Integer = cbAfter.SelectedIndex
        If itemXsel <= isel Then isel -= 1

        'are we moving to the end?
        If isel + 1 = ThumbnailEx1.ItemCount Then
            'move to the end
            MoveThisPage(itemXsel, isel)
        Else
            MoveThisPage(itemXsel, (isel + 1))
        End If
    End Sub
    ''' <summary>
    ''' Index k of cbBefore means page k+2. Example: 5 pages, page 5 before "2" (index 0) moves to
    ''' index 1. Page 1 before "4" (index 2) moves to index 2, giving 2,3,1,4,5.
    ''' </summary>
    Private Sub moveBefore()
        If cbBefore.SelectedIndex < 0 Then Exit Sub

        Dim isel As Integer = cbBefore.SelectedIndex
        If itemXsel > isel Then isel += 1
        MoveThisPage(itemXsel, isel)
    End Sub

    ''' <summary>
    ''' Picking an entry moves the page at once, unless the list is being filled in code.
    ''' </summary>
    Private Sub cbAfter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbAfter.SelectedIndexChanged
        If mbFirstMove = False And cbAfter.SelectedIndex >= 0 Then MoveAfter()
    End Sub

    Private Sub cbBefore_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbBefore.SelectedIndexChanged
        If mbFirstMove = False And cbBefore.SelectedIndex >= 0 Then moveBefore()
    End Sub
    ''' <summary>
    ''' Moves the thumbnail in the control and then the page data through MovePage, the same routine
    ''' a drag uses. It then selects the moved page and hides the popup. mbFirstMove stays True
    ''' meanwhile so the move lists' events do not move again; errors are ignored.
    ''' </summary>
    Private Sub MoveThisPage(srcIdx As Integer, dstIdx As Integer)
        If srcIdx = dstIdx Then Exit Sub

        Try
            mbFirstMove = True
            ThumbnailEx1.MoveItem(srcIdx, dstIdx)
            MovePage(srcIdx, dstIdx)
            ThumbnailEx1.SelectItem(dstIdx)
            itemXsel = dstIdx
            mbFirstMove = False
            popupMove.HidePopup()
        Catch ex As Exception

        End Try

    End Sub

#End Region
  
End Class
