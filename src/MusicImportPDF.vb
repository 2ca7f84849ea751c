' Lets the user page through a PDF, tick pages in a list, optionally mark a rectangle, and export
' the ticked pages as PNG files into picFolder, collecting their file names in pimages. The
' constructor stores the file name, Load builds the viewer inside an imagectl and then BrowseFiles
' opens the PDF; the first PageDisplayed event fills the page list. pFirst and pChanged act as
' guards so that list selection and check changes made by code do not loop back into page
' navigation. Saving hands pimages to the song editor's music control, while Cancel deletes the
' exported files.
Imports System.IO
Imports GdPicture14
Public Class MusicImportPDF
    ''' <summary>
    ''' Must be set before Load runs, because BrowseFiles opens this path; the constructor sets it.
    ''' </summary>
    Public pFileName As String 'Current PDF file
    Dim pWait As HourGlass
    ''' <summary>
    ''' True while the document is opening and while PageDisplayed reselects a list row; the lvPage
    ''' handlers return early while it is set, so a selection made by code does not call DisplayPage
    ''' again.
    ''' </summary>
    Dim pFirst As Boolean
    Private WithEvents picViewer As GdPicture14.GdViewer
    Dim oGdPictureStatus As GdPictureStatus 'init
    ''' <summary>
    ''' Holds bare file names without the folder, for PNGs written to picFolder by btnSave_Click;
    ''' Cancel deletes them and tsbSave hands them on.
    ''' </summary>
    Public pimages As List(Of String)
    Dim mbsaved As Boolean = False
    ''' <summary>
    ''' Stored crop rectangle that AreaSelected falls back to when mbCropped is set and no viewer
    ''' rectangle exists.
    ''' </summary>
    Dim nTop_c As Integer
    Dim nLeft_c As Integer
    Dim nWidth_c As Integer
    Dim nHeight_c As Integer
    ''' <summary>
    ''' Last rectangle in document coordinates, filled by AreaSelected and scaled to image pixels
    ''' before cropping.
    ''' </summary>
    Dim rl As Integer = 0
    Dim rt As Integer = 0
    Dim rw As Integer = 0
    Dim rh As Integer = 0
    Dim mbCropped As Boolean = False
    Dim mbSel As Boolean
    ''' <summary>
    ''' Set by Cancel and by btnSave_Click; DisplayPages stops adding rows once it is set.
    ''' </summary>
    Dim mbStop As Boolean = False
    Dim pChanged As Boolean 'whether selection changed or changed by code to prevent selection loop
    ''' <summary>
    ''' Render resolution, falling back to 150 when the DPI dropdown has no selected item or holds
    ''' unusable text.
    ''' </summary>
    Dim pdpi As Integer
    Public activeParent As Form
    Dim pImageCtl As imagectl
    Public intStartPageNo As Integer
    ''' <summary>
    ''' A rectangle drawn on the viewer wins; otherwise the stored crop is used and mbCropped is
    ''' reset, so that crop serves only one call. On False, rl..rh keep their previous values.
    ''' </summary>
    Private Function AreaSelected() As Boolean 'True if area or cropped
        If picViewer.IsRect Then
            picViewer.GetRectCoordinatesOnDocument(rl, rt, rw, rh)
            AreaSelected = True
        ElseIf mbCropped Then
            rl = nLeft_c
            rt = nTop_c
            rw = nWidth_c
            rh = nHeight_c
            mbCropped = False
            AreaSelected = True
        Else
            AreaSelected = False
        End If
    End Function
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbCancel.Click
        ' Set first so that any page list still being filled stops. Each exported file is deleted
        ' separately and failures are ignored, so the remaining files are still tried and the form
        ' still closes.
        mbStop = True
        If pimages.Count > 0 Then
            For Each p In pimages
                Try
                    If My.Computer.FileSystem.FileExists(picFolder & "\" & p) Then My.Computer.FileSystem.DeleteFile(picFolder & "\" & p)
                Catch
                End Try
            Next
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub
    Private Sub MusicImport2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The wait form may still be open if the form closes while the document is loading.
        If frmWait.Created Then frmWait.Close()
        Try
            Closeobjects()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub MusicImport2_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F5 Then
            PreviewFS()
        End If
    End Sub
    Private Sub MusicImport2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        settoolstrip(tsmain)
        settoolstrip(tsSel)
        tsSel.BackColor = CurrentUser.controlBackColour
        With BookmarksTree1
            .Font = New System.Drawing.Font(My.Settings.fontctl.FontFamily, CurrentUser.ctlFontsize, FontStyle.Regular)
            .BackColor = CurrentUser.controlBackColour
            .ForeColor = CurrentUser.controlForeColour
        End With
        With lvPage
            .Font = New System.Drawing.Font(My.Settings.fontctl.FontFamily, CurrentUser.ctlFontsize, FontStyle.Regular)
            .BackColor = CurrentUser.controlBackColour
            .ForeColor = CurrentUser.controlForeColour
            .AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
        End With
        With lbImages
            .Font = New System.Drawing.Font(My.Settings.fontctl.FontFamily, CurrentUser.ctlFontsize, FontStyle.Regular)
            .BackColor = CurrentUser.controlBackColour
            .ForeColor = CurrentUser.controlForeColour
        End With
        With btnSave
            .Font = New System.Drawing.Font(My.Settings.fontctl.FontFamily, CurrentUser.ctlFontsize, FontStyle.Regular)
            .BackColor = CurrentUser.controlBackColour
            .ForeColor = CurrentUser.controlForeColour
        End With
        Me.PnlDisplay.BackColor = CurrentUser.mainBackColour
        ' The viewer comes from the imagectl wrapper, and pImageCtl also opens and renders the
        ' PDF, so both work on the same document.
        pImageCtl = New imagectl(0, PnlDisplay.Panel2.Height, PnlDisplay.Panel2, 1)
        pImageCtl.intExtraWidth = 0
        picViewer = pImageCtl.mypb
        picViewer.Dock = DockStyle.Fill
        picViewer.DocumentAlignment = ViewerDocumentAlignment.DocumentAlignmentMiddleCenter
        picViewer.MouseMode = ViewerMouseMode.MouseModePan
        picViewer.BackColor = CurrentUser.mainBackColour
        PnlDisplay.Panel2.Controls.Add(picViewer)
        BookmarksTree1.GdViewer = picViewer
        ' The text alone leaves SelectedIndex at -1, so until the user picks an entry both
        ' PreviewFS and btnSave_Click fall back to 150 anyway.
        tsDPI.Text = "150"
        pimages = New List(Of String)
        ' Runs last, after the viewer is wired and pimages exists, because the PageDisplayed
        ' raised by opening uses both the viewer and the page list.
        BrowseFiles()
    End Sub
    Private Sub Closeobjects()
        Try
            ' The wrapper's image and PDF are released before the viewer is closed and disposed;
            ' errors are swallowed so closing the form is never blocked.
            pImageCtl.clearImage()
            pImageCtl.closePDF()
            picViewer.CloseDocument()
            picViewer.Dispose()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub DisplayPages()
        Dim i As Integer

        Try
            ' One row per page, so row index i-1 maps to page i; PageDisplayed and the lvPage
            ' handlers rely on this mapping.
            For i = 1 To picViewer.PageCount
                If mbStop Then Exit Sub
                lvPage.Items.Add("Page " & i.ToString)
            Next
        Catch
            pFirst = False
        End Try
    End Sub

    Private Sub picViewer_PageDisplayed() Handles picViewer.PageDisplayed
        ' On the first display after opening, the side panel is enabled, the wait form closed and
        ' the page list built.
        If pFirst Then
            PnlDisplay.Panel1.Enabled = True
            If frmWait.Created Then frmWait.Close()
            DisplayPages()
            pFirst = False
        End If
        Try
            ' pFirst is set again around the reselection so that lvPage_SelectedIndexChanged
            ' ignores it, and it is cleared at the end. For example, showing page 3 selects row
            ' index 2.
            pFirst = True
            lvPage.SelectedItems.Clear()
            lvPage.Items((picViewer.CurrentPage - 1)).Selected = True
            lvPage.Items((picViewer.CurrentPage - 1)).EnsureVisible()
        Catch ex As Exception

        End Try

        ' Every page display forces pan mode and fit-to-width, whatever mode the previous page was
        ' left in.
        If picViewer.MouseMode <> ViewerMouseMode.MouseModePan Then
            picViewer.MouseMode = ViewerMouseMode.MouseModePan
        End If
        If picViewer.ZoomMode <> ViewerZoomMode.ZoomModeWidthViewer Then
            picViewer.ZoomMode = ViewerZoomMode.ZoomModeWidthViewer
        End If
        pFirst = False
    End Sub
    Public Sub BrowseFiles()

        Try
            frmWait.Show()
            Application.DoEvents()
            Cursor = Cursors.WaitCursor
            ' The side panel stays disabled until the first page is displayed.
            PnlDisplay.Panel1.Enabled = False
            mbStop = False
            pFirst = True
            ' A status other than OK shows a message, sets Cancel as the result and closes the
            ' form.
            oGdPictureStatus = pImageCtl.openPDFAF(pFileName)
            If oGdPictureStatus <> GdPictureStatus.OK Then
                Cursor = Cursors.Default
                pFirst = False
                If frmWait.Created Then frmWait.Close()
                ShowMessageBox(getLangMessage("Error opening ") & pFileName, getLangMessage("Cannot open file"), "OK", "")
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Close()
            Else
                WindowState = FormWindowState.Maximized
            End If


        Catch ex As Exception
            Cursor = Cursors.Default
            If frmWait.Created Then frmWait.Close()
            gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Close()
        End Try
        Cursor = Cursors.Default
    End Sub
Public Sub New(fname As String)

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
        pFileName = fname
End Sub
    Private Sub SaveToolStripButton_Click(sender As Object, e As EventArgs) Handles tsbSave.Click
        ' An empty image list means nothing was exported, so the user must confirm before closing.
        If lbImages.Items.Count = 0 Then
            If ShowMessageBox("The list is empty - no sheet music is assigned. Proceed?", getLangMessage("Confirm proceed"), "OK", "Cancel") = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
        End If
        Try
            If activeParent IsNot Nothing Then
                ' Pages are handed over only when the parent form's Name is "SongEditor";
                ' otherwise the form just closes. Whether the music control is already created
                ' decides which add method receives the list.
                If activeParent.Name = "SongEditor" Then
                    Dim mcontrol As EditMusic = CType(activeParent, SongEditor).pnlMusic
                    If mcontrol.Created Then
                        mcontrol.addPDFPages(pimages)
                    Else
                        mcontrol.addNewPDFpages(pimages)
                    End If
                End If
            End If
            Try
                Me.Close()
            Catch
            End Try
        Catch ex As Exception
            gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
        End Try

    End Sub

    Private Sub picViewer_RectEditedByUser() Handles picViewer.RectEditedByUser
        If lvPage.Items.Count = 0 Then Exit Sub
        Try
            ' Editing a rectangle ticks the current page's row; pChanged is held so that
            ' lvPage_ItemChecked leaves the selection alone. A row that is already ticked is left
            ' as it is.
            If lvPage.Items(picViewer.CurrentPage - 1).Checked Then Exit Sub
            pChanged = True
            lvPage.Items(picViewer.CurrentPage - 1).Checked = True
            pChanged = False
        Catch
        End Try
    End Sub

    Private Sub btnPreview_Click(sender As Object, e As EventArgs)
        PreviewFS()
    End Sub
    Private Sub PreviewFS()
        Dim nImage As Integer
        Dim gdp As New GdPictureImaging
        Dim pPreview As Preview = New Preview
        Dim xRatio As Double
        Dim yRatio As Double
        Try
            mbSel = AreaSelected()
            'select current page
            If Not IsNothing(picViewer.CurrentPage) Then
                ' Same resolution fallback as btnSave_Click, with a non-numeric check added.
                If tsDPI.SelectedIndex < 0 Or Not IsNumeric(tsDPI.Text) Then
                    pdpi = 150
                Else
                    Try
                        pdpi = CInt(tsDPI.Text)
                    Catch
                        pdpi = 150
                    End Try
                End If
                With pPreview
                    .pViewer = New imagectl(0, Me.Height, .PnlDisplay.Panel1, 1)
                    .pViewer.intExtraWidth = 0
                    .pViewer.mypb.Dock = DockStyle.Fill
                    .pViewer.mypb.DocumentAlignment = ViewerDocumentAlignment.DocumentAlignmentMiddleCenter
                    .pViewer.mypb.MouseMode = ViewerMouseMode.MouseModeDefault
                    .pViewer.mypb.BackColor = CurrentUser.controlBackColour
                    .PnlDisplay.Panel2Collapsed = True
                    .bScanner = False
                    ' The current page is rendered in the user's colours, so the preview matches
                    ' the screen rather than the exported file.
                    nImage = pImageCtl.returnImageFromPDF(pdpi, True, 30, picViewer.CurrentPage, CurrentUser.ColThreshold, CurrentUser.controlBackColour, CurrentUser.controlForeColour, True)
                    If mbSel Then '2018-09
                        ' The ratios map viewer page units to rendered pixels. For example, page
                        ' width 600 and image width 1200 give xRatio 2, so a rectangle at left 50
                        ' with width 300 is cropped from pixel 100 with width 600.
                        xRatio = gdp.GetWidth(nImage) / picViewer.PageWidth
                        yRatio = gdp.GetHeight(nImage) / picViewer.PageHeight
                        gdp.Crop(nImage, CInt(rl * xRatio), CInt(rt * yRatio), CInt(rw * xRatio), CInt(rh * yRatio))
                    End If
                    ' A zero handle means rendering produced no image, and then no preview is
                    ' shown.
                    If nImage <> 0 Then
                        .pViewer.UseMusicColour = True 'bug fix - preview was not showing music colour
                        .pViewer.ctl_CurrentImage = nImage
                        .Owner = Me
                        .ShowDialog()
                    End If
                End With
            End If
        Catch ex As Exception
            gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
        End Try
        ' The image is released only after the modal preview has closed, and the preview form is
        ' disposed whatever the outcome.
        If nImage <> 0 Then
            Try
                gdp.ReleaseGdPictureImage(nImage)
            Catch
            End Try
        End If
        pPreview.Dispose()
    End Sub

    Private Sub tsbFirst_Click(sender As Object, e As EventArgs)

        ' The area is read before the page changes, so rl..rh hold the rectangle from the page
        ' being left.
        If picViewer.CurrentPage > 1 Then
            mbSel = AreaSelected()
            picViewer.DisplayFirstPage()
        End If
    End Sub

    Private Sub tsbLast_Click(sender As Object, e As EventArgs)

        If picViewer.CurrentPage < picViewer.PageCount Then
            mbSel = AreaSelected()
            picViewer.DisplayLastPage()
        End If
    End Sub
    Private Sub tsbNext_Click(sender As Object, e As EventArgs) Handles tsbNext.Click

        If picViewer.CurrentPage < picViewer.PageCount Then
            mbSel = AreaSelected()
            picViewer.DisplayNextPage()
        End If
    End Sub
    Private Sub tsbPrev_Click(sender As Object, e As EventArgs) Handles tsbPrev.Click

        If picViewer.CurrentPage > 1 Then
            mbSel = AreaSelected()
            picViewer.DisplayPreviousPage()
        End If
    End Sub
   
    Private Sub tsbSelAll_Click(sender As Object, e As EventArgs) Handles tsbSelAll.Click
       
        If lvPage.Items.Count = 0 Then Exit Sub
        ' If every row is already ticked, nothing is done; otherwise pChanged stops
        ' lvPage_ItemChecked from moving the selection for each row.
        If lvPage.CheckedItems.Count = lvPage.Items.Count Then Exit Sub
        Dim i As Integer
        Try
            pChanged = True
            For i = 0 To lvPage.Items.Count - 1
                lvPage.Items(i).Checked = True
            Next
            pChanged = False
        Catch
        End Try
    End Sub
    Private Sub tsbClearAll_Click(sender As Object, e As EventArgs) Handles tsbClearAll.Click
        Dim i As Integer
        If lvPage.Items.Count = 0 Then Exit Sub
        Try
            pChanged = True
            For i = 0 To lvPage.Items.Count - 1
                lvPage.Items(i).Checked = False
            Next
            pChanged = False
        Catch

        End Try
    End Sub

    Private Sub tsbPreview_Click(sender As Object, e As EventArgs) Handles tsbPreview.Click
        PreviewFS()
    End Sub

    Private Sub lvPage_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles lvPage.ItemChecked
        ' A tick made by the user selects only that row, and through SelectedIndexChanged the
        ' viewer moves to that page.
        If pChanged Or pFirst Then Exit Sub
        Try
            If e.Item.Checked Then
                lvPage.SelectedItems.Clear()
                lvPage.Items(e.Item.Index).Selected = True
            End If
        Catch
        End Try

    End Sub

    Private Sub lvPage_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvPage.SelectedIndexChanged
        If pFirst Then Exit Sub
        Try
            ' Only a single selection navigates: row index 0 shows page 1.
            If lvPage.SelectedItems.Count = 1 Then
                picViewer.DisplayPage(lvPage.SelectedItems(0).Index + 1)
            End If
        Catch
        End Try

    End Sub
    Private Sub tsbSelCurrent_Click(sender As Object, e As EventArgs) Handles tsbSelCurrent.Click
        If lvPage.Items.Count = 0 Then Exit Sub
        Try
            ' Same behaviour as a rectangle edit: the current page is ticked without changing the
            ' selection.
            If lvPage.Items(picViewer.CurrentPage - 1).Checked Then Exit Sub
            pChanged = True
            lvPage.Items(picViewer.CurrentPage - 1).Checked = True
            pChanged = False
        Catch
        End Try
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim g As GdPicture14.GdPictureImaging
        Dim i As Integer
        Dim nImage As Integer
        Dim f As Boolean
        Dim xRatio As Double
        Dim yRatio As Double
        Dim nWidth_p As Integer
        Dim nHeight_p As Integer
        Dim fNamePartFull As String
        Dim indices As ListView.CheckedIndexCollection
        If picViewer.PageCount = 0 Then
            ShowMessageBox(getLangMessage("Cannot add - error loading file"), getLangMessage("Error"), "OK", "")
            Exit Sub
        End If
        ' A single-page PDF with nothing ticked gets its only page ticked automatically.
        If lvPage.CheckedIndices.Count = 0 And lvPage.Items.Count = 1 Then lvPage.Items(0).Checked = True
        indices = lvPage.CheckedIndices
        If indices.Count = 0 Then
            ShowMessageBox("Please check the boxes of the page/s you want to import", "No pages selected", "OK", "")
            Exit Sub
        End If
        ' Stops any page list that is still being filled before pages are exported.
        mbStop = True
        mbsaved = True
        ' The page size is taken once, so the same rectangle and ratios are applied to every
        ' ticked page, and every exported page is cropped to the same area.
        nWidth_p = picViewer.PageWidth
        nHeight_p = picViewer.PageHeight
        If AreaSelected() Then
            mbSel = True
        Else
            mbSel = False
        End If
        g = New GdPicture14.GdPictureImaging
        fNamePartFull = ""
        fName = "PM5_pdf_"

        Cursor = Cursors.WaitCursor
        f = True
        If tsDPI.SelectedIndex < 0 Then
            pdpi = 150
        Else
            Try
                pdpi = CInt(tsDPI.Text)
            Catch
                pdpi = 150
            End Try
        End If
        Try
            For Each i In indices
                ' A timestamp name is built until no PNG with that name exists. Because the stamp
                ' has one-second resolution, a page saved within the same second as the previous
                ' one loops until the clock moves on.
                While f
                    fNamePartFull = fName & Format(Now, "yyMMdd_hh_mm_ss")
                    If Not My.Computer.FileSystem.FileExists(picFolder & "\" & fNamePartFull & ".png") Then f = False
                End While
                ' Pages are rendered in white and black for export, unlike the preview, which uses
                ' the user's colours.
                nImage = pImageCtl.returnImageFromPDF(pdpi, True, 30, i + 1, CurrentUser.ColThreshold, Color.White, Color.Black, False)
                If mbSel Then '2018-09
                    xRatio = g.GetWidth(nImage) / nWidth_p
                    yRatio = g.GetHeight(nImage) / nHeight_p
                    g.Crop(nImage, CInt(rl * xRatio), CInt(rt * yRatio), CInt(rw * xRatio), CInt(rh * yRatio))
                    Application.DoEvents()
                End If
                ' A failed save goes to the outer Catch, which reports it once and stops.
                If g.SaveAsPNG(nImage, picFolder & "\" & fNamePartFull & ".png") <> GdPictureStatus.OK Then Throw New IOException(getAnnotMessage("Save failed") & ": " & picFolder & "\" & fNamePartFull & ".png")
                pimages.Add(fNamePartFull & ".png")
                ' Labels count on from intStartPageNo. For example, with intStartPageNo 4 and PDF
                ' page index 2 as the first export, the label reads "Page 5 (PDF Page 3)".
                lbImages.Items.Add(getLangMessage("Page ") & (pimages.Count + Me.intStartPageNo).ToString & " (" & getLangMessage("PDF Page ") & (i + 1).ToString & ")")
                ' Reset so the next page searches for a fresh file name.
                f = True
                If nImage <> 0 Then
                    Try
                        g.ReleaseGdPictureImage(nImage)
                    Catch
                    End Try
                End If
            Next
        Catch ex As Exception
            Cursor = Cursors.Default
            gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
        End Try
        ' This also releases an image left unreleased when an exception broke out of the loop
        ' before its own release.
        If nImage <> 0 Then
            Try
                g.ReleaseGdPictureImage(nImage)
            Catch

            End Try
        End If
        Cursor = Cursors.Default
    End Sub

    Private Sub tsbBookmarks_Click(sender As Object, e As EventArgs) Handles tsbBookmarks.Click
        With PopUpBookmarks
            ' The popup is half the form's width and centred. A form 800 high gives a popup 600
            ' high with Top 100, and forms 400 high or less get a full-height popup at the top.
            .Width = Me.Width \ 2
            If Me.Height > 400 Then
                .Height = Me.Height - 200
                .Top = (Me.Height - .Height) \ 2
            Else
                .Height = Me.Height
                .Top = 0
            End If
            .Left = (Me.Width - .Width) \ 2
            .Show()
            .Focus()
        End With
    End Sub
End Class
