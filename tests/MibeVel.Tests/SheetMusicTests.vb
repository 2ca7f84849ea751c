Imports System.Drawing
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports MibeVel
Imports VistaDB.Provider
Imports Xunit

''' <summary>
''' Sheet music: pages imported from a PDF into a song, annotations kept with a page, page images
''' edited, each through the program's own screens.
''' </summary>
Public Class SheetMusicTests

    <Fact>
    Public Sub TwoPagePdfBecomesTheSongsTwoMusicPages()
        Dim title = "PDF import " & Guid.NewGuid().ToString("N")
        Dim songID = SongFromPdf(title)
        Dim pages = SongPages(songID)
        Assert.Equal(2, pages.Count)
        For Each p In pages
            Dim file = PicFile(p)
            Assert.True(IO.File.Exists(file), file)
            Using img = Image.FromFile(file)
                ' Rendered at the import screen's 150 dpi from a 612 x 792 point page.
                Assert.Equal(1275, img.Width)
                Assert.Equal(1650, img.Height)
            End Using
        Next
        Assert.NotEqual(pages(0), pages(1))
    End Sub

    <Fact>
    Public Sub AnnotationSavedWithThePageShowsAgainAfterReopening()
        Dim songID = SongFromPdf("Annotated " & Guid.NewGuid().ToString("N"))
        OnUI(Sub()
                 Dim v = ShowFullScreen(songID)
                 ' A tap in the page's middle starts annotating; a highlight rectangle is drawn and saved.
                 Drag(v, New Point(v.Width \ 2, v.Height \ 2), New Point(v.Width \ 2, v.Height \ 2))
                 MibeVel.My.MyProject.Forms.FullScreenNew2.tsbRect.PerformClick()
                 Drag(v, New Point(v.Width \ 2 - 60, v.Height \ 2 - 40), New Point(v.Width \ 2 + 60, v.Height \ 2 + 40))
                 Assert.Equal(1, v.GetAnnotationCount())
                 MibeVel.My.MyProject.Forms.FullScreenNew2.tsmSave.PerformClick()
                 MibeVel.My.MyProject.Forms.FullScreenNew2.Close()
             End Sub)
        OnUI(Sub()
                 Dim v = ShowFullScreen(songID)
                 Assert.Equal(1, v.GetAnnotationCount())
                 MibeVel.My.MyProject.Forms.FullScreenNew2.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub EditImageRotatesThePageAndSavesItAsANewFile()
        Dim src = "PM5_test_" & Guid.NewGuid().ToString("N") & ".png"
        OnUI(Sub()
                 Using bmp As New Bitmap(300, 200)
                     Using g = Graphics.FromImage(bmp)
                         g.Clear(Color.White)
                         g.FillRectangle(Brushes.Black, 0, 0, 100, 200)
                     End Using
                     bmp.Save(PicFile(src), Imaging.ImageFormat.Png)
                 End Using
                 editImagePath = src
                 Dim edit As New EditImage
                 WhenShown(Of EditImage)(Sub(f)
                                             f.tsRotate.PerformClick()
                                             f.tsUpdatePage.PerformClick()
                                         End Sub)
                 Assert.Equal(DialogResult.OK, edit.ShowDialog())
                 Assert.False(gAddImage)
             End Sub)
        Assert.NotEqual(src, editImagePath)
        Using img As New Bitmap(PicFile(editImagePath))
            Assert.Equal(200, img.Width)
            Assert.Equal(300, img.Height)
            ' Turned a quarter clockwise, the black left band lies along the top.
            Assert.Equal(Color.Black.ToArgb(), img.GetPixel(100, 10).ToArgb())
            Assert.Equal(Color.White.ToArgb(), img.GetPixel(100, 290).ToArgb())
        End Using
    End Sub

#Region "Helpers"
    ''' <summary>Adds a song through the song editor with one title and the pages of a two-page PDF, imported on the PDF import screen; returns its SongID.</summary>
    Private Function SongFromPdf(title As String) As Integer
        Started()
        Dim pdf = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".pdf")
        MakePdf(pdf, {"C      G", "Page one words", "Am     F", "Page two words"})
        Dim songID As Integer = 0
        OnUI(Sub()
                 Dim ed As New SongEditor With {.mbEdit = False, .mbEditTags = False}
                 ed.maintSong = NewSong()
                 ed.Show()
                 WhenShown(Of frmInputBox)(Sub(ib)
                                               ib.inptxtbox.Text = title
                                               ib.cmdOKBtn.PerformClick()
                                           End Sub)
                 ed.btnTitles.PerformClick()
                 ed.pnlTitles.AddToList()
                 ed.tsbSongEditor.PerformClick()
                 ' A song without pages asks at once how to add one; the PDF comes from the import screen.
                 WhenShown(Of SelectMusicInput)(Sub(si) si.tsbCancel.PerformClick())
                 ed.btnMusic.PerformClick()
                 Dim ni As New MusicImportPDF(pdf) With {.intStartPageNo = ed.pnlMusic.pImages.Count, .activeParent = ed}
                 WhenShown(Of MusicImportPDF)(Sub(f)
                                                  f.tsbSelAll.PerformClick()
                                                  f.btnSave.PerformClick()
                                                  f.tsbSave.PerformClick()
                                              End Sub)
                 ni.ShowDialog()
                 ed.tsbSave.PerformClick()
                 If Not ed.IsDisposed Then ed.Close()
                 Using con As New VistaDBConnection(dbConnections.curConString)
                     con.Open()
                     Dim cmd = New VistaDBCommand("SELECT SongID FROM SongTitles WHERE Title = @t", con)
                     cmd.Parameters.AddWithValue("@t", title)
                     songID = CInt(cmd.ExecuteScalar())
                 End Using
             End Sub)
        Assert.True(songID > 0)
        Return songID
    End Function

    ''' <summary>The song shown full screen as AllSongs shows it; returns the viewer of its first page.</summary>
    Private Shared Function ShowFullScreen(songID As Integer) As GdPicture14.GdViewer
        Dim s As New Song
        VistaDBConn.setThisSong(s, songID)
        Dim fs = MibeVel.My.MyProject.Forms.FullScreenNew2
        fs.scFS.Panel2Collapsed = True
        fs.Show()
        MibeVel.My.MyProject.Forms.AllSongs.fScreenLoaded = True
        ' Leaving full screen clears the flag again, as its Escape key does.
        AddHandler fs.FormClosed, Sub() MibeVel.My.MyProject.Forms.AllSongs.fScreenLoaded = False
        fs.setupPL()
        fs.listType = 1
        fs.mbDisplayNow = True
        fs.mySong = s
        fs.DisplaySong()
        Application.DoEvents()
        Return Viewers(fs).First(Function(g) g.PageCount > 0 AndAlso g.Visible)
    End Function

    Private Shared Function Viewers(c As Control) As IEnumerable(Of GdPicture14.GdViewer)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) If(TypeOf x Is GdPicture14.GdViewer, {CType(x, GdPicture14.GdViewer)}, Viewers(x)))
    End Function

    Private Shared Function NewSong() As Song
        Dim s As New Song With {.SongID = 0, .fSize = 12, .MusicKey = "C", .EnglishMusicKey = "C", .AudioPath = "", .Melody = "", .SongFile = "",
            .Notes = "", .ppsChords = 1, .ppsMusic = 1, .ppsBoth = 1, .CCLINumber = "", .Tempo = CurrentUser.DefaultTempo, .Author = "", .CopyInfo = "",
            .LyricsFile = "", .Lyrics = "", .FirstLine = "", .songGUID = Guid.NewGuid.ToString, .ArchiveNumber = "", .PMParts = New Collection, .defaultDisplay = 1, .curDisplay = 1}
        s.SongKey.CurrentKey = "C" : s.SongKey.OriginalKey = "C" : s.CapoKey.TransposeKey = "C" : s.CapoKey.CurrentKey = "C"
        Return s
    End Function

    ''' <summary>The song's page files in page order, from SongImages.</summary>
    Private Shared Function SongPages(songID As Integer) As List(Of String)
        Dim pages As New List(Of String)
        OnUI(Sub()
                 Using con As New VistaDBConnection(dbConnections.curConString)
                     con.Open()
                     Dim cmd = New VistaDBCommand("SELECT ImgPath FROM SongImages WHERE SongID = @id ORDER BY Posn", con)
                     cmd.Parameters.AddWithValue("@id", songID)
                     Using r = cmd.ExecuteReader()
                         While r.Read()
                             pages.Add(r.GetString(0))
                         End While
                     End Using
                 End Using
             End Sub)
        Return pages
    End Function

    Private Shared Function PicFile(name As String) As String
        Return (picFolder & "\" & name).Replace("\", "/")
    End Function

    ''' <summary>A press, a move and a release of the left button on a viewer, as the user's drag.</summary>
    Private Shared Sub Drag(c As Control, a As Point, b As Point)
        Dim raise = Sub(name As String, p As Point)
                        c.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)})
                    End Sub
        raise("OnMouseDown", a)
        raise("OnMouseMove", New Point((a.X + b.X) \ 2, (a.Y + b.Y) \ 2))
        raise("OnMouseMove", b)
        raise("OnMouseUp", b)
    End Sub

    ''' <summary>A small PDF written by hand: one letter-size page per two lines of text, with a black bar under the text.</summary>
    Private Shared Sub MakePdf(file As String, lines As String())
        Dim objs As New List(Of String)
        Dim nPages = lines.Length \ 2
        Dim kids = String.Join(" ", Enumerable.Range(0, nPages).Select(Function(i) (4 + i * 2) & " 0 R"))
        objs.Add("<< /Type /Catalog /Pages 2 0 R >>")
        objs.Add("<< /Type /Pages /Kids [" & kids & "] /Count " & nPages & " >>")
        objs.Add("<< /Type /Font /Subtype /Type1 /BaseFont /Courier >>")
        For i = 0 To nPages - 1
            Dim content = "BT /F1 24 Tf 72 700 Td (" & lines(i * 2) & ") Tj 0 -30 Td (" & lines(i * 2 + 1) & ") Tj ET 0 0 0 rg 72 " & (500 - i * 100) & " 400 40 re f"
            objs.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 612 792] /Resources << /Font << /F1 3 0 R >> >> /Contents " & (5 + i * 2) & " 0 R >>")
            objs.Add("<< /Length " & content.Length & " >>" & vbLf & "stream" & vbLf & content & vbLf & "endstream")
        Next
        Dim sb As New StringBuilder("%PDF-1.4" & vbLf)
        Dim offsets As New List(Of Integer)
        For i = 0 To objs.Count - 1
            offsets.Add(sb.Length)
            sb.Append((i + 1) & " 0 obj" & vbLf & objs(i) & vbLf & "endobj" & vbLf)
        Next
        Dim xref = sb.Length
        sb.Append("xref" & vbLf & "0 " & (objs.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
        For Each o In offsets
            sb.Append(o.ToString("0000000000") & " 00000 n " & vbLf)
        Next
        sb.Append("trailer" & vbLf & "<< /Size " & (objs.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
        IO.File.WriteAllText(file, sb.ToString(), Encoding.ASCII)
    End Sub
#End Region
End Class
