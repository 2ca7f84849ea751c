' Drives the program's sheet-music screens end to end and checks what they leave in the database
' and the picture folder. Each test builds its own input in code: a hand-written PDF from MakePdf,
' a bitmap drawn through EditedPage, a scan, or an image file. It then feeds that input through
' the song editor via EditNewSong, the full-screen viewer via ShowFullScreen, or EditImage,
' pressing buttons and raising protected mouse and click methods by reflection. Results are read
' back through SongPages from the SongImages table, by loading page files through PicFile, or by
' reopening the song and counting its annotations. Tests that change shared state such as
' CurrentUser colours or picFolder set it back afterwards, and UI work runs inside OnUI.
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
        ' A fresh GUID in every title keeps it unique, so the SongID lookup by title in
        ' EditNewSong finds only this test's song.
        Dim title = "PDF import " & Guid.NewGuid().ToString("N")
        Dim songID = SongFromPdf(title)
        Dim pages = SongPages(songID)
        ' MakePdf writes one page per two lines, and NewPdf passes four lines, so the import
        ' yields two pages.
        Assert.Equal(2, pages.Count)
        For Each p In pages
            Dim file = PicFile(p)
            ' The path is the assert's message, so a failure names the missing file.
            Assert.True(IO.File.Exists(file), file)
            ' Worked numbers: 612 / 72 = 8.5 inches, and 8.5 x 150 = 1275 pixels wide; 792 / 72 =
            ' 11 inches, and 11 x 150 = 1650 pixels high.
            Using img = Image.FromFile(file)
                ' Rendered at the import screen's 150 dpi from a 612 x 792 point page.
                Assert.Equal(1275, img.Width)
                Assert.Equal(1650, img.Height)
            End Using
        Next
        ' Distinct names show that each PDF page was saved as its own image.
        Assert.NotEqual(pages(0), pages(1))
    End Sub

    <Fact>
    Public Sub AnnotationSavedWithThePageShowsAgainAfterReopening()
        Dim songID = SongFromPdf("Annotated " & Guid.NewGuid().ToString("N"))
        ' The first session annotates, saves and closes. The second block shows the form again
        ' through My.Forms, which makes a new default instance once the old one is closed, so its
        ' count can only come from what was saved.
        OnUI(Sub()
                 Dim v = ShowFullScreen(songID)
                 Dim fs = MibeVel.My.MyProject.Forms.FullScreenNew2
                 ' A tap in the page's middle starts annotating; the page keeps most of the screen beside the tool strips.
                 Drag(v, New Point(v.Width \ 2, v.Height \ 2), New Point(v.Width \ 2, v.Height \ 2))
                 ' When the content panel gets half the client width or less, the failure message
                 ' gives the tool strip's size.
                 Assert.True(fs.tscMain.ContentPanel.Width > fs.ClientSize.Width \ 2, fs.tsMain.Size.ToString())
                 ' A highlight rectangle is drawn and saved.
                 MibeVel.My.MyProject.Forms.FullScreenNew2.tsbRect.PerformClick()
                 ' A 120 x 80 drag centred on the page, from (w/2 - 60, h/2 - 40) to (w/2 + 60,
                 ' h/2 + 40).
                 Drag(v, New Point(v.Width \ 2 - 60, v.Height \ 2 - 40), New Point(v.Width \ 2 + 60, v.Height \ 2 + 40))
                 ' Only the rectangle counts, so the first tap added no annotation.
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
        ' A 300 x 200 white page whose left band, columns 0 to 99, is black. A quarter turn must
        ' swap the width and the height.
        Using img As New Bitmap(EditedPage(300, 200, Sub(g) g.FillRectangle(Brushes.Black, 0, 0, 100, 200), Sub(f) f.tsRotate.PerformClick()))
            Assert.Equal(200, img.Width)
            Assert.Equal(300, img.Height)
            ' Turned a quarter clockwise, the black left band lies along the top.
            Assert.Equal(Color.Black.ToArgb(), img.GetPixel(100, 10).ToArgb())
            ' A clockwise quarter turn sends the old column x to the new row y = x. Rows 0 to 99
            ' are therefore black, and (100, 290) comes from the white old column 290.
            Assert.Equal(Color.White.ToArgb(), img.GetPixel(100, 290).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub EditImageUndoesTheFirstEdit()
        Using img As New Bitmap(EditedPage(300, 200, Sub(g) g.FillRectangle(Brushes.Black, 0, 0, 100, 200),
                                           Sub(f)
                                               f.tsRotate.PerformClick()
                                               f.tsUndo.PerformClick()
                                           End Sub))
            ' Undoing the only edit gives back the original 300 x 200 orientation.
            Assert.Equal(300, img.Width)
            Assert.Equal(200, img.Height)
        End Using
    End Sub

    <Fact>
    Public Sub EditImageUndoAfterBrighteningAnUndoneStepShowsThePageAgain()
        Using img As New Bitmap(EditedPage(300, 200, Sub(g) g.FillRectangle(Brushes.Black, 0, 0, 100, 200),
                                           Sub(f)
                                               f.tsRotate.PerformClick()
                                               f.tsUndo.PerformClick()
                                               f.tsAdjust.PerformClick()
                                               ' Setting Value alone raises no Scroll event. The
                                               ' protected OnScroll is therefore invoked by
                                               ' reflection, so the screen reacts as if the user
                                               ' had dragged the slider.
                                               f.tbBrightness.Value = 50
                                               GetType(TrackBar).GetMethod("OnScroll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.tbBrightness, {EventArgs.Empty})
                                               f.btnApply.PerformClick()
                                               ' This undo is pressed after the brightening was
                                               ' applied on top of an already undone rotate.
                                               f.tsUndo.PerformClick()
                                           End Sub))
            ' The undone-to page, unrotated and unbrightened.
            Assert.Equal(300, img.Width)
            ' On the unrotated page, (10, 100) lies in the black band of columns 0 to 99 and must
            ' still be exactly black.
            Assert.Equal(Color.Black.ToArgb(), img.GetPixel(10, 100).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub EditImageThatCannotSaveSaysSoAndKeepsThePage()
        Started()
        Dim src = "PM5_test_" & Guid.NewGuid().ToString("N") & ".png"
        ' The real folder is kept so it can be put back both inside the dialog and after it.
        Dim folder = picFolder
        Dim told = False
        Dim result As DialogResult
        OnUI(Sub()
                 Using bmp As New Bitmap(300, 200)
                     ' A blank 300 x 200 source page is written to the real folder before the
                     ' folder is redirected.
                     bmp.Save(PicFile(src), Imaging.ImageFormat.Png)
                 End Using
                 ' editImagePath is set before EditImage is created. The last assert expects it
                 ' unchanged after the failed save.
                 editImagePath = src
                 Dim edit As New EditImage
                 WhenShown(Of EditImage)(Sub(f)
                                             f.tsRotate.PerformClick()
                                             ' The picture folder can't be written to when the page is saved.
                                             picFolder = folder & "\missing_" & Guid.NewGuid().ToString("N")
                                             ' This is registered before the save click, so the
                                             ' error box that appears during tsUpdatePage is
                                             ' answered and recorded in told.
                                             WhenShown(Of frmMessageBox)(Sub(m)
                                                                             told = True
                                                                             m.OK_Button.PerformClick()
                                                                         End Sub)
                                             f.tsUpdatePage.PerformClick()
                                             ' The folder is restored at once, so nothing else in
                                             ' this dialog runs against the missing folder.
                                             picFolder = folder
                                             ' If the failed save left the editor open, Cancel
                                             ' closes it so ShowDialog can return. If it is
                                             ' already gone, nothing is clicked.
                                             If Not f.IsDisposed AndAlso f.Visible Then f.tsCancel.PerformClick()
                                         End Sub)
                 result = edit.ShowDialog()
             End Sub)
        ' The folder is restored again outside the callback, in case the callback stopped before
        ' its own restore.
        picFolder = folder
        Assert.True(told)
        ' Cancel, not OK, shows that no page was replaced.
        Assert.Equal(DialogResult.Cancel, result)
        Assert.Equal(src, editImagePath)
    End Sub

    <Fact>
    Public Sub ScanningAgainLeavesNothingToUndo()
        ' The flag starts True, so the assert fails if the scanning callback never ran.
        Dim undoAfterRescan As Boolean = True
        Dim songID = EditNewSong("Rescanned " & Guid.NewGuid().ToString("N"), Sub(ed)
            ' A song without pages opens this chooser when btnMusic is clicked; the scan path is
            ' taken.
            WhenShown(Of SelectMusicInput)(Sub(si) si.btnScan.PerformClick())
            WhenShown(Of Scanning)(Sub(f)
                ' Scan, rotate, then scan again. The second scan must leave nothing for Undo to
                ' take back.
                f.btnScan.PerformClick()
                f.tsRotate.PerformClick()
                f.btnScan.PerformClick()
                undoAfterRescan = f.tsUndo.Enabled
                ' Only one page is added after the rescans.
                f.btnAddPage.PerformClick()
                f.tsbSave.PerformClick()
            End Sub)
            ' The handlers are registered first, because this click opens the screens they answer.
            ed.btnMusic.PerformClick()
        End Sub)
        Assert.False(undoAfterRescan)
        ' The rotated first scan never became a page of its own.
        Assert.Equal(1, SongPages(songID).Count)
    End Sub

    <Fact>
    Public Sub AutoDeskewTurnsAPageScannedAskewStraight()
        ' Bars of a page scanned 3 degrees askew.
        Dim askew = Sub(g As Graphics)
                        ' The origin moves to the centre (300, 400) of the 600 x 800 page, so the
                        ' 3 degree turn pivots there.
                        g.TranslateTransform(300, 400)
                        g.RotateTransform(3)
                        ' Seven bars at y = -300 to 300 in steps of 100, each 400 wide and 12 high
                        ' from x = -200. The middle bar (y = 0) starts at page row 400.
                        For y = -300 To 300 Step 100
                            g.FillRectangle(Brushes.Black, -200, y, 400, 12)
                        Next
                    End Sub
        Using img As New Bitmap(EditedPage(600, 800, askew, Sub(f) f.tsAutoDeskew.PerformClick()))
            ' The middle bar's top edge lies level from its left end to its right.
            Dim top = Function(x As Integer) Enumerable.Range(350, 100).First(Function(y) img.GetPixel(x, y).R < 128)
            ' Columns 150 and 450 lie 300 pixels apart. Left askew, the edge would differ by about
            ' 300 x sin 3° ≈ 16 pixels, while a level bar stays within 2.
            Assert.InRange(top(450) - top(150), -2, 2)
        End Using
    End Sub

    <Fact>
    Public Sub ChordsImportedFromAPdfsTextAreSavedWithTheSong()
        Dim pdf = NewPdf()
        Dim songID = EditNewSong("PDF chords " & Guid.NewGuid().ToString("N"), Sub(ed)
            ed.btnChords.PerformClick()
            ' The file prompt is answered with the generated PDF.
            WhenFileAsked(pdf)
            WhenShown(Of ChordPDFtip)(Sub(t) t.btnOK.PerformClick())
            ' The import screen answers once its PDF is shown (its Load lets events run while it loads).
            Dim answer As Action(Of ImportChordsPDF2) = Nothing
            answer = Sub(f)
                ' Until the right-hand panel is enabled and some viewer holds a page, answer
                ' registers itself again and returns without clicking.
                If Not (f.SplitContainer1.Panel2.Enabled AndAlso Viewers(f).Any(Function(g) g.PageCount > 0)) Then WhenShown(answer) : Exit Sub
                ' Extract, then Save: the extracted text is what rtbSong is checked for below.
                f.btnExtract.PerformClick()
                f.SaveToolStripButton.PerformClick()
            End Sub
            WhenShown(answer)
            ' This click opens the import screen that answer handles.
            ed.pnlChords.tsbpdf.PerformClick()
            Assert.Contains("Page one words", ed.pnlChords.rtbSong.Text)
            ' The chords keep their places over the words: the G stands over "one".
            Dim lines = ed.pnlChords.rtbSong.Lines
            ' In the source lines, "C      G" puts G at index 7 and "one" starts at index 5 of
            ' "Page one words". The range 5 to 7 holds only if the column spacing survives
            ' extraction.
            Assert.InRange(lines(0).IndexOf("G"), lines(1).IndexOf("one"), lines(1).IndexOf("one") + 2)
        End Sub)
        ' The song is loaded again from the database, away from the editor, to prove the text was
        ' stored.
        Dim s As New Song
        OnUI(Sub() VistaDBConn.setThisSong(s, songID))
        Assert.Contains("Page one words", s.SongFile)
    End Sub

    <Fact>
    Public Sub ScannedPageBecomesTheSongsMusicPage()
        Dim songID = EditNewSong("Scanned " & Guid.NewGuid().ToString("N"), Sub(ed)
            WhenShown(Of SelectMusicInput)(Sub(si) si.btnScan.PerformClick())
            WhenShown(Of Scanning)(Sub(f)
                f.btnScan.PerformClick()
                f.btnAddPage.PerformClick()
                f.tsbSave.PerformClick()
            End Sub)
            ed.btnMusic.PerformClick()
        End Sub)
        Dim pages = SongPages(songID)
        Assert.Equal(1, pages.Count)
        ' Any readable image with a width shows that the scan was saved as the page file.
        Using img = Image.FromFile(PicFile(pages(0)))
            Assert.True(img.Width > 0)
        End Using
    End Sub

    <Fact>
    Public Sub ImageFilePageBecomesTheSongsMusicPage()
        ' A new GUID-named temp folder lets the file keep the plain name page.png.
        Dim file = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName, "page.png")
        Using bmp As New Bitmap(200, 300)
            bmp.Save(file, Imaging.ImageFormat.Png)
        End Using
        Dim songID = EditNewSong("Image page " & Guid.NewGuid().ToString("N"), Sub(ed)
            WhenShown(Of SelectMusicInput)(Sub(si) si.btnImage.PerformClick())
            WhenFileAsked(file)
            ed.btnMusic.PerformClick()
        End Sub)
        ' There is exactly one SongImages row, holding the bare file name without its temp folder.
        Assert.Equal({"page.png"}, SongPages(songID))
    End Sub

    <Fact>
    Public Sub MusicEditorPreviewsThePagesFullScreen()
        EditNewSong("Preview " & Guid.NewGuid().ToString("N"), Sub(ed)
            ImportPdfPages(ed)
            ed.pnlMusic.tsbPreview.PerformClick()
            Dim fs = MibeVel.My.MyProject.Forms.EditorFullScreen
            ' Lets the full-screen window finish showing before its visibility and viewer pages
            ' are checked.
            Application.DoEvents()
            Assert.True(fs.Visible)
            Assert.True(Viewers(fs).Any(Function(g) g.PageCount > 0))
            fs.Close()
        End Sub)
    End Sub

    <Fact>
    Public Sub EditedPageCroppedAndBrightenedIsTheSongsSavedPage()
        Dim songID = EditNewSong("Edited " & Guid.NewGuid().ToString("N"), Sub(ed)
            ImportPdfPages(ed)
            ' Registered before tsbEdit is clicked, since that click opens the edit screen.
            WhenShown(Of EditImage)(Sub(f)
                Dim v = Viewers(f).First()
                ' The drag marks the middle half of the viewer, from a quarter to three quarters
                ' each way, for the crop.
                Drag(v, New Point(v.Width \ 4, v.Height \ 4), New Point(v.Width * 3 \ 4, v.Height * 3 \ 4))
                f.tsCrop.PerformClick()
                f.tsAdjust.PerformClick()
                f.tbBrightness.Value = 50
                ' Scroll is raised through the protected OnScroll, as setting Value alone does not
                ' raise it.
                GetType(TrackBar).GetMethod("OnScroll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.tbBrightness, {EventArgs.Empty})
                f.btnApply.PerformClick()
                f.tsUpdatePage.PerformClick()
            End Sub)
            ed.pnlMusic.tsbEdit.PerformClick()
        End Sub)
        Dim pages = SongPages(songID)
        ' The page count stays at the PDF's two, and the second row now names the edited file.
        Assert.Equal(2, pages.Count)
        Assert.StartsWith("PM5_modify_", pages(1))
        Using img As New Bitmap(PicFile(pages(1)))
            ' Cropping must make both sides smaller than the 1275 x 1650 import size.
            Assert.True(img.Width < 1275 AndAlso img.Height < 1650)
            ' The black bar under the text is lifted to grey by the brightness.
            Dim column = Enumerable.Range(0, img.Height).Select(Function(y) img.GetPixel(img.Width \ 2, y).R).ToList()
            ' A minimum above 0 means no pixel in the middle column is pure black; below 200 means
            ' the bar still reads darker than near-white.
            Assert.True(column.Min() > 0 AndAlso column.Min() < 200)
        End Using
    End Sub

    <Fact>
    Public Sub PageLinkSavedOnThePageJumpsToItsPage()
        Dim songID = SongFromPdf("Page link " & Guid.NewGuid().ToString("N"))
        OnUI(Sub()
                 Dim v = ShowFullScreen(songID)
                 Dim fs = MibeVel.My.MyProject.Forms.FullScreenNew2
                 Dim mid = New Point(v.Width \ 2, v.Height \ 2)
                 ' The first tap starts annotating, as in the other full-screen tests.
                 Drag(v, mid, mid)
                 fs.tsPageJump.PerformClick()
                 ' Index 1 of the page list is the target that the second session expects as "2 of
                 ' 2".
                 Application.OpenForms.OfType(Of InsertGoTo).First().cbPages.SelectedIndex = 1
                 ' The link is placed at the page centre.
                 Drag(v, mid, mid)
                 fs.tsmSave.PerformClick()
                 fs.Close()
             End Sub)
        OnUI(Sub()
                 Dim v = ShowFullScreen(songID)
                 Dim fs = MibeVel.My.MyProject.Forms.FullScreenNew2
                 Dim mid = New Point(v.Width \ 2, v.Height \ 2)
                 ' The song reopens on its first page.
                 Assert.StartsWith("1 of 2", fs.lblpaging.Text)
                 Cursor.Position = v.PointToScreen(mid)
                 Drag(v, mid, mid)
                 ' A click on the saved link moves the display to page 2.
                 Assert.StartsWith("2 of 2", fs.lblpaging.Text)
                 fs.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub MarksPageLinksPenShapesTextAndLinksAreSavedWithThePage()
        Dim songID = SongFromPdf("Annotation tools " & Guid.NewGuid().ToString("N"))
        ' The user's highlight, pen and text colours, as Preferences saves them.
        Dim was = {CurrentUser.HighlightColour, CurrentUser.PenColour, CurrentUser.AnnotTextColour}
        ' Colours far apart on their channels: the highlight's blue minus red is 255, the pen's
        ' green minus red is 150, and the text's red minus green is 200. The tests below tell each
        ' ink apart by those margins.
        CurrentUser.HighlightColour = Color.FromArgb(0, 200, 255)
        CurrentUser.PenColour = Color.FromArgb(0, 150, 0)
        CurrentUser.AnnotTextColour = Color.FromArgb(200, 0, 0)
        OnUI(Sub()
                 Dim v = ShowFullScreen(songID)
                 Dim fs = MibeVel.My.MyProject.Forms.FullScreenNew2
                 Dim p = Function(x As Double, y As Double) New Point(CInt(v.Width * x), CInt(v.Height * y))
                 Drag(v, p(0.5, 0.5), p(0.5, 0.5))
                 ' A mark picked in its window, and a page link (page 1 is picked as the window opens), each placed by a click.
                 fs.tsbMarkers.PerformClick()
                 Dim marks = Application.OpenForms.OfType(Of InsertMark).First()
                 ' Bar marks are shown as labels in flpChords, and the one reading "1" is picked.
                 marks.tsbBar.PerformClick()
                 Dim mark = marks.flpChords.Controls.OfType(Of Label).First(Function(l) l.Text = "1")
                 ' Label has no PerformClick, so the protected OnClick is invoked by reflection.
                 GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(mark, {EventArgs.Empty})
                 Drag(v, p(0.3, 0.3), p(0.3, 0.3))
                 fs.tsPageJump.PerformClick()
                 Drag(v, p(0.7, 0.3), p(0.7, 0.3))
                 ' Two annotations so far: the mark and the page link.
                 Assert.Equal(2, v.GetAnnotationCount())
                 Dim tools As ToolStripItem() = {fs.tsbRect, fs.tsbFinePen, fs.tsbFreehandLine, fs.tsbRectangle, fs.tsbEllipse, fs.tsbStraightline, fs.tsbArrow, fs.tsText, fs.tsLink}
                 ' Tool i gets a box at 45% across and 42 + 6i% down, 10% wide and 4% high. The
                 ' rows are 6% apart but only 4% tall, so they never overlap, and the ninth ends
                 ' at 90 + 4 = 94% down.
                 Dim row = Function(i As Integer) New Rectangle(p(0.45, 0.42 + i * 0.06), New Size(p(0.1, 0.04)))
                 For i = 0 To tools.Length - 1
                     tools(i).PerformClick()
                     ' Drags from the box's top-left corner to its bottom-right corner.
                     Drag(v, row(i).Location, row(i).Location + row(i).Size)
                 Next
                 ' 2 placed earlier + 9 tools = 11.
                 Assert.Equal(11, v.GetAnnotationCount())
                 ' Each shows on the page in the user's colour (the highlight's blue, the pen's green, the text's red), and only there.
                 Dim green As Func(Of Color, Boolean) = Function(c) c.G - c.R > 80
                 ' Stops at Length - 2, so the last tool, tsLink, is left out of the colour check.
                 For i = 0 To tools.Length - 2
                     ' Index 0 is tsbRect, checked for the highlight's blue; tsText is checked for
                     ' red; every other tool is checked for the pen's green.
                     Dim colour = If(i = 0, Function(c As Color) c.B - c.R > 60, If(tools(i) Is fs.tsText, Function(c As Color) c.R - c.G > 100, green))
                     Assert.True(Shows(v, row(i), colour), tools(i).Name)
                 Next
                 ' A box from 20% to 40% across and 42% to 95% down lies left of the rows' 45%
                 ' start, so no green may show there.
                 Assert.False(Shows(v, New Rectangle(p(0.2, 0.42), New Size(p(0.2, 0.53))), green))
                 fs.tsmSave.PerformClick()
                 fs.Close()
             End Sub)
        ' The colours are restored before the reopen, so the count below does not depend on them.
        CurrentUser.HighlightColour = was(0)
        CurrentUser.PenColour = was(1)
        CurrentUser.AnnotTextColour = was(2)
        OnUI(Sub()
                 ' All 11 annotations come back from the saved page.
                 Assert.Equal(11, ShowFullScreen(songID).GetAnnotationCount())
                 MibeVel.My.MyProject.Forms.FullScreenNew2.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub PenColourRecoloursTheSelectedArrow()
        Dim songID = SongFromPdf("Pen colour " & Guid.NewGuid().ToString("N"))
        OnUI(Sub()
                 Dim v = ShowFullScreen(songID)
                 Dim fs = MibeVel.My.MyProject.Forms.FullScreenNew2
                 Dim p = Function(x As Double, y As Double) New Point(CInt(v.Width * x), CInt(v.Height * y))
                 Drag(v, p(0.5, 0.5), p(0.5, 0.5))
                 fs.tsbArrow.PerformClick()
                 ' The arrow runs from (0.4, 0.6) to (0.6, 0.7).
                 Drag(v, p(0.4, 0.6), p(0.6, 0.7))
                 fs.tsbSelect.PerformClick()
                 ' A click at its midpoint, (0.5, 0.65), selects it.
                 Drag(v, p(0.5, 0.65), p(0.5, 0.65))
                 ' Pen colour: red from the colour dialog's base colours, then OK.
                 WhenDialog(Sub(d)
                                Dim bf = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                                ' The red swatch is found by its type name and by reading its
                                ' non-public internalcolor field through reflection; its OnClick
                                ' is then invoked directly.
                                Dim red = Descendants(d).First(Function(c) c.GetType().Name = "SmallColorControl" AndAlso CType(c.GetType().GetField("internalcolor", bf).GetValue(c), Color).ToArgb() = Color.Red.ToArgb())
                                red.GetType().GetMethod("OnClick", bf).Invoke(red, {EventArgs.Empty})
                                Descendants(d).OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                            End Sub, Function(d) d.GetType().Name = "DialogForm")
                 ' This click opens the colour dialog handled above.
                 fs.btStrokingColor.PerformClick()
                 Assert.Equal(Color.Red.ToArgb(), fs.btStrokingColor.BackColor.ToArgb())
                 ' Unselected (a click beside it), the arrow shows red.
                 Drag(v, p(0.2, 0.9), p(0.2, 0.9))
                 ' Red minus green above 150 somewhere in the arrow's box, 0.4 to 0.6 across and
                 ' 0.6 to 0.7 down.
                 Assert.True(Shows(v, New Rectangle(p(0.4, 0.6), New Size(p(0.2, 0.1))), Function(c) c.R - c.G > 150))
                 fs.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub BlackPenEllipseOnABlackViewerIsDrawnWhite()
        Dim songID = SongFromPdf("Black pen " & Guid.NewGuid().ToString("N"))
        ' The user's black pen, and sheet music shown on a black background.
        Dim was = {CurrentUser.PenColour, CurrentUser.controlBackColour}
        ' MusicColour is a Boolean, so it is kept apart from the Color array.
        Dim wasMusic = CurrentUser.MusicColour
        CurrentUser.PenColour = Color.Black
        CurrentUser.controlBackColour = Color.Black
        CurrentUser.MusicColour = True
        ' Finally restores the user's settings even when an assert inside fails.
        Try
            OnUI(Sub()
                     Dim v = ShowFullScreen(songID)
                     Dim fs = MibeVel.My.MyProject.Forms.FullScreenNew2
                     Dim p = Function(x As Double, y As Double) New Point(CInt(v.Width * x), CInt(v.Height * y))
                     Drag(v, p(0.5, 0.5), p(0.5, 0.5))
                     fs.tsbEllipse.PerformClick()
                     Drag(v, p(0.4, 0.6), p(0.6, 0.7))
                     ' The last annotation is the ellipse just drawn. It is taken before Close,
                     ' while the viewer still holds it.
                     Dim ellipse = CType(v.GetAnnotationFromIdx(v.GetAnnotationCount() - 1), GdPicture14.Annotations.AnnotationEllipse)
                     fs.Close()
                     Assert.Equal(Color.White.ToArgb(), ellipse.StrokeColor.ToArgb())
                 End Sub)
        Finally
            CurrentUser.PenColour = was(0)
            CurrentUser.controlBackColour = was(1)
            CurrentUser.MusicColour = wasMusic
        End Try
    End Sub

    <Fact>
    Public Sub BurnedAnnotationsBecomeANewPageImageAndDeleteAllClearsThePage()
        Dim songID = SongFromPdf("Burned " & Guid.NewGuid().ToString("N"))
        OnUI(Sub()
                 Dim v = ShowFullScreen(songID)
                 Dim fs = MibeVel.My.MyProject.Forms.FullScreenNew2
                 Dim p = Function(x As Double, y As Double) New Point(CInt(v.Width * x), CInt(v.Height * y))
                 Drag(v, p(0.5, 0.5), p(0.5, 0.5))
                 fs.tsbRect.PerformClick()
                 Drag(v, p(0.4, 0.6), p(0.6, 0.8))
                 ' The confirmation is answered before the burn click that shows it.
                 WhenShown(Of frmMessageBox)(Sub(f) f.OK_Button.PerformClick())
                 fs.tsBurnAnnot.PerformClick()
                 ' Burning leaves no annotation objects behind on the page.
                 Assert.Equal(0, v.GetAnnotationCount())
                 fs.tsbRectangle.PerformClick()
                 Drag(v, p(0.2, 0.2), p(0.3, 0.3))
                 Assert.Equal(1, v.GetAnnotationCount())
                 ' Delete all also asks first.
                 WhenShown(Of frmMessageBox)(Sub(f) f.OK_Button.PerformClick())
                 fs.tsmDeleteAll.PerformClick()
                 Assert.Equal(0, v.GetAnnotationCount())
                 ' Nothing was saved since the burn, and the program says so.
                 WhenShown(Of frmMessageBox)(Sub(f) f.OK_Button.PerformClick())
                 fs.tsmSave.PerformClick()
                 fs.Close()
             End Sub)
        Dim page = SongPages(songID)(0)
        ' The burn stored the page under a new name with the PM5_burnAnnot_ prefix.
        Assert.StartsWith("PM5_burnAnnot_", page)
        Using img As New Bitmap(PicFile(page))
            ' The highlight now lies in the page image itself, below the page's text and bar.
            Assert.NotEqual(Color.White.ToArgb(), img.GetPixel(img.Width \ 2, img.Height * 7 \ 10).ToArgb())
        End Using
        OnUI(Sub()
                 ' The rectangle was deleted after the burn and never saved, so reopening shows
                 ' none.
                 Assert.Equal(0, ShowFullScreen(songID).GetAnnotationCount())
                 MibeVel.My.MyProject.Forms.FullScreenNew2.Close()
             End Sub)
    End Sub

#Region "Helpers"
    ''' <summary>Adds a song through the song editor with one title and the pages of a two-page PDF, imported on the PDF import screen; returns its SongID.</summary>
    Private Function SongFromPdf(title As String) As Integer
        Return EditNewSong(title, AddressOf ImportPdfPages)
    End Function

    ''' <summary>A new song in the song editor with one title; the edit runs, the song is saved and its SongID returned.</summary>
    Private Function EditNewSong(title As String, edit As Action(Of SongEditor)) As Integer
        Started()
        Dim songID As Integer = 0
        OnUI(Sub()
                 Dim ed As New SongEditor With {.mbEdit = False, .mbEditTags = False}
                 ed.maintSong = NewSong()
                 ed.Show()
                 ' The title prompt's answer is registered before btnTitles opens it.
                 WhenShown(Of frmInputBox)(Sub(ib)
                                               ib.inptxtbox.Text = title
                                               ib.cmdOKBtn.PerformClick()
                                           End Sub)
                 ed.btnTitles.PerformClick()
                 ed.pnlTitles.AddToList()
                 ed.tsbSongEditor.PerformClick()
                 ' The caller's steps run while the editor is open, before the save.
                 edit(ed)
                 ed.tsbSave.PerformClick()
                 ' Close is called only if the save has not already disposed the editor.
                 If Not ed.IsDisposed Then ed.Close()
                 Using con As New VistaDBConnection(dbConnections.curConString)
                     con.Open()
                     Dim cmd = New VistaDBCommand("SELECT SongID FROM SongTitles WHERE Title = @t", con)
                     cmd.Parameters.AddWithValue("@t", title)
                     ' Titles are unique per test, so the first SongID found belongs to this song.
                     ' If no row matches, ExecuteScalar returns Nothing, CInt turns that into 0,
                     ' and the assert below fails.
                     songID = CInt(cmd.ExecuteScalar())
                 End Using
             End Sub)
        Assert.True(songID > 0)
        Return songID
    End Function

    ''' <summary>On the music panel: a song without pages asks at once how to add one; the PDF's pages come from the import screen.</summary>
    Private Shared Sub ImportPdfPages(ed As SongEditor)
        Dim pdf = NewPdf()
        ' Cancels the chooser that a page-less song opens, so the PDF import screen below is
        ' opened directly instead.
        WhenShown(Of SelectMusicInput)(Sub(si) si.tsbCancel.PerformClick())
        ed.btnMusic.PerformClick()
        ' The start page number is the panel's current image count, 0 for a new song.
        Dim ni As New MusicImportPDF(pdf) With {.intStartPageNo = ed.pnlMusic.pImages.Count, .activeParent = ed}
        WhenShown(Of MusicImportPDF)(Sub(f)
                                         ' Selects every page, then presses both save buttons.
                                         f.tsbSelAll.PerformClick()
                                         f.btnSave.PerformClick()
                                         f.tsbSave.PerformClick()
                                     End Sub)
        ' Shown modally; the handler above drives it and closes it.
        ni.ShowDialog()
    End Sub

    Private Shared Function NewPdf() As String
        Dim pdf = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".pdf")
        ' Four lines make two pages: "C      G" over "Page one words", then "Am     F" over "Page
        ' two words".
        MakePdf(pdf, {"C      G", "Page one words", "Am     F", "Page two words"})
        Return pdf
    End Function


    ''' <summary>The song shown full screen as AllSongs shows it; returns the viewer of its first page.</summary>
    Private Shared Function ShowFullScreen(songID As Integer) As GdPicture14.GdViewer
        Dim s As New Song
        VistaDBConn.setThisSong(s, songID)
        Dim fs = MibeVel.My.MyProject.Forms.FullScreenNew2
        ' Panel2 is collapsed before the form is shown.
        fs.scFS.Panel2Collapsed = True
        fs.Show()
        ' Maximised, as the screen has no window manager to do it.
        fs.Bounds = Screen.PrimaryScreen.Bounds
        MibeVel.My.MyProject.Forms.AllSongs.fScreenLoaded = True
        ' Leaving full screen clears the flag again, as its Escape key does.
        AddHandler fs.FormClosed, Sub() MibeVel.My.MyProject.Forms.AllSongs.fScreenLoaded = False
        ' setupPL, listType, mbDisplayNow and mySong are all set before DisplaySong is called.
        fs.setupPL()
        fs.listType = 1
        fs.mbDisplayNow = True
        fs.mySong = s
        fs.DisplaySong()
        ' Lets layout and painting finish before the viewers are searched.
        Application.DoEvents()
        ' The first visible viewer holding a page. First throws if there is none.
        Return Viewers(fs).First(Function(g) g.PageCount > 0 AndAlso g.Visible)
    End Function

    ''' <summary>A white page image of the size, drawn on, edited in EditImage by the clicks and saved as a new page; returns the new page's file.</summary>
    Private Shared Function EditedPage(w As Integer, h As Integer, draw As Action(Of Graphics), clicks As Action(Of EditImage)) As String
        Started()
        ' Random GUID names keep the source file apart from other tests' pages.
        Dim src = "PM5_test_" & Guid.NewGuid().ToString("N") & ".png"
        OnUI(Sub()
                 Using bmp As New Bitmap(w, h)
                     Using g = Graphics.FromImage(bmp)
                         ' Cleared to white first, since a new Bitmap starts out transparent
                         ' black.
                         g.Clear(Color.White)
                         draw(g)
                     End Using
                     bmp.Save(PicFile(src), Imaging.ImageFormat.Png)
                 End Using
                 editImagePath = src
                 Dim edit As New EditImage
                 WhenShown(Of EditImage)(Sub(f)
                                             clicks(f)
                                             f.tsUpdatePage.PerformClick()
                                         End Sub)
                 ' OK is expected once tsUpdatePage has saved the page.
                 Assert.Equal(DialogResult.OK, edit.ShowDialog())
                 Assert.False(gAddImage)
             End Sub)
        ' A changed editImagePath shows the edit was written to a new file rather than over the
        ' source.
        Assert.NotEqual(src, editImagePath)
        Return PicFile(editImagePath)
    End Function

    ''' <summary>Whether the viewer, drawn as the user sees it, shows a pixel in r (its client coordinates) that the colour test accepts.</summary>
    Private Shared Function Shows(v As Control, r As Rectangle, colour As Func(Of Color, Boolean)) As Boolean
        Using shot As New Bitmap(v.Width, v.Height)
            ' The whole control is drawn into an off-screen bitmap, so the check reads the
            ' control's own painting rather than the screen.
            v.DrawToBitmap(shot, New Rectangle(0, 0, v.Width, v.Height))
            ' Scans r column by column and stops at the first accepted pixel. r must lie inside
            ' the control, or GetPixel throws.
            Return Enumerable.Range(r.Left, r.Width).Any(Function(x) Enumerable.Range(r.Top, r.Height).Any(Function(y) colour(shot.GetPixel(x, y))))
        End Using
    End Function

    Private Shared Function Viewers(c As Control) As IEnumerable(Of GdPicture14.GdViewer)
        Return Descendants(c).OfType(Of GdPicture14.GdViewer)()
    End Function

    Private Shared Function NewSong() As Song
        Dim s As New Song With {.SongID = 0, .fSize = 12, .MusicKey = "C", .EnglishMusicKey = "C", .AudioPath = "", .Melody = "", .SongFile = "",
            .Notes = "", .ppsChords = 1, .ppsMusic = 1, .ppsBoth = 1, .CCLINumber = "", .Tempo = CurrentUser.DefaultTempo, .Author = "", .CopyInfo = "",
            .LyricsFile = "", .Lyrics = "", .FirstLine = "", .songGUID = Guid.NewGuid.ToString, .ArchiveNumber = "", .PMParts = New Collection, .defaultDisplay = 1, .curDisplay = 1}
        ' Both the song key and the capo key start in C, matching MusicKey above.
        s.SongKey.CurrentKey = "C" : s.SongKey.OriginalKey = "C" : s.CapoKey.TransposeKey = "C" : s.CapoKey.CurrentKey = "C"
        Return s
    End Function

    ''' <summary>The song's page files in page order, from SongImages.</summary>
    Private Shared Function SongPages(songID As Integer) As List(Of String)
        Dim pages As New List(Of String)
        OnUI(Sub()
                 Using con As New VistaDBConnection(dbConnections.curConString)
                     con.Open()
                     ' ORDER BY Posn puts the names in page order.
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
        ' Joins with a backslash, then turns every backslash into a forward slash: "D:\pics" and
        ' "a.png" give "D:/pics/a.png".
        Return (picFolder & "\" & name).Replace("\", "/")
    End Function

    ''' <summary>A press, a move, a release and the click of the left button on a viewer, as the user's drag.</summary>
    Private Shared Sub Drag(c As Control, a As Point, b As Point)
        ' Each step invokes the control's protected On* method by name through reflection.
        Dim raise = Sub(name As String, p As Point)
                        ' Left button, one click, no wheel movement.
                        c.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)})
                    End Sub
        raise("OnMouseDown", a)
        ' A move through the midpoint, then to the end: a drag from (0, 0) to (10, 20) passes (5,
        ' 10).
        raise("OnMouseMove", New Point((a.X + b.X) \ 2, (a.Y + b.Y) \ 2))
        raise("OnMouseMove", b)
        raise("OnMouseUp", b)
        ' A click follows the release, as with a real button press. When a equals b, the drag is a
        ' plain tap.
        raise("OnClick", b)
    End Sub

    ''' <summary>A small PDF written by hand: one letter-size page per two lines of text, with a black bar under the text.</summary>
    Private Shared Sub MakePdf(file As String, lines As String())
        Dim objs As New List(Of String)
        ' Integer division: five lines give two pages, and the fifth line is ignored.
        Dim nPages = lines.Length \ 2
        ' Objects 1 to 3 are the catalog, the page tree and the font. Page i is object 4 + 2i and
        ' its content stream 5 + 2i, so two pages give "4 0 R 6 0 R".
        Dim kids = String.Join(" ", Enumerable.Range(0, nPages).Select(Function(i) (4 + i * 2) & " 0 R"))
        objs.Add("<< /Type /Catalog /Pages 2 0 R >>")
        objs.Add("<< /Type /Pages /Kids [" & kids & "] /Count " & nPages & " >>")
        objs.Add("<< /Type /Font /Subtype /Type1 /BaseFont /Courier >>")
        For i = 0 To nPages - 1
            ' Two lines of 24 pt Courier from (72, 700), the second 30 points lower, then a filled
            ' black 400 x 40 box at x = 72 and y = 500 - 100i, which is 500 on page one and 400 on
            ' page two.
            Dim content = "BT /F1 24 Tf 72 700 Td (" & lines(i * 2) & ") Tj 0 -30 Td (" & lines(i * 2 + 1) & ") Tj ET 0 0 0 rg 72 " & (500 - i * 100) & " 400 40 re f"
            objs.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 612 792] /Resources << /Font << /F1 3 0 R >> >> /Contents " & (5 + i * 2) & " 0 R >>")
            ' Length is the content's character count, which equals its byte count because the
            ' file is written as ASCII.
            objs.Add("<< /Length " & content.Length & " >>" & vbLf & "stream" & vbLf & content & vbLf & "endstream")
        Next
        Dim sb As New StringBuilder("%PDF-1.4" & vbLf)
        Dim offsets As New List(Of Integer)
        For i = 0 To objs.Count - 1
            ' Each object's starting offset is recorded before it is appended, for the
            ' cross-reference table.
            offsets.Add(sb.Length)
            sb.Append((i + 1) & " 0 obj" & vbLf & objs(i) & vbLf & "endobj" & vbLf)
        Next
        ' startxref in the trailer must point here.
        Dim xref = sb.Length
        ' The table begins with the free entry for object 0, so it has Count + 1 entries.
        sb.Append("xref" & vbLf & "0 " & (objs.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
        For Each o In offsets
            ' Each entry is a ten-digit offset, a space, generation 00000, a space, n, a space and
            ' a line feed: 20 bytes, as the cross-reference format requires.
            sb.Append(o.ToString("0000000000") & " 00000 n " & vbLf)
        Next
        sb.Append("trailer" & vbLf & "<< /Size " & (objs.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
        ' ASCII keeps one byte per character, so the offsets counted in characters match the
        ' file's bytes.
        IO.File.WriteAllText(file, sb.ToString(), Encoding.ASCII)
    End Sub
#End Region
End Class
