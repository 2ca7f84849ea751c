''' <summary>
''' A dialog that opens one PDF chord sheet and lets the user drag a rectangle on a page and pull
''' the chords out as text into an editable rich text box. BrowseFiles loads the file into InputPDF
''' and the viewer, and keeps the page list and text panel disabled until PageDisplayed first fires.
''' Extract reads the PDF's text layer, either the rectangle or the whole page, and falls back to
''' OCR of a rendered page image when that yields nothing. The result is passed through alignedText
''' and inserted at the caret. Save, or a confirmed prompt on closing, ends the dialog with
''' DialogResult.OK so the caller can take the text.
''' </summary>
Public Class ImportChordsPDF2
    Public pFileName As String
    Public intLanguage As Integer = 0

    Dim pWait As HourGlass
    ''' <summary>
    ''' True from the start of a load until the first PageDisplayed, which then removes the wait
    ''' indicators and re-enables the panels.
    ''' </summary>
    Dim pFirst As Boolean
    ''' <summary>
    ''' Set only by Save, so FormClosing does not ask again whether to keep the text.
    ''' </summary>
    Dim mbsaved As Boolean = False
    Dim nTop_c As Integer
    Dim nLeft_c As Integer
    Dim nWidth_c As Integer
    Dim nHeight_c As Integer
    ''' <summary>
    ''' Last rectangle in viewer document coordinates, saved before a page change so PageDisplayed
    ''' can draw it again on the new page.
    ''' </summary>
    Dim rl As Integer = 0
    Dim rt As Integer = 0
    Dim rw As Integer = 0
    Dim rh As Integer = 0
    Dim mbCropped As Boolean = False
    ''' <summary>
    ''' Result of AreaSelected at the last navigation; tells PageDisplayed whether a rectangle
    ''' should be restored.
    ''' </summary>
    Dim mbSel As Boolean
    Dim mbStop As Boolean = False
    Dim pChanged As Boolean
    Dim pdpi As Integer
    Private WithEvents picViewer As GdPicture14.GdViewer
    ''' <summary>
    ''' Number of spaces each tab character is replaced with during text cleanup; set by the
    ''' constructor.
    ''' </summary>
    Dim pintSpace As Integer

    Dim InputPDF As New GdPicture14.GdPicturePDF

    ''' <summary>
    ''' Copies the current rectangle into rl/rt/rw/rh and returns True. Failing that, when mbCropped
    ''' is set it copies the stored crop values, clears the flag so they are used once, and returns
    ''' True. Otherwise it returns False and leaves the saved values unchanged.
    ''' </summary>
    Private Function AreaSelected() As Boolean
        If picViewer.IsRect = True Then
            picViewer.GetRectCoordinatesOnDocument(rl, rt, rw, rh)
            Return True
        ElseIf mbCropped = True Then
            rl = nLeft_c
            rt = nTop_c
            rw = nWidth_c
            rh = nHeight_c
            mbCropped = False
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles tsbCancel.Click
        ' Sets Cancel before closing, but FormClosing can still change the result to OK if the
        ' user chooses to keep unsaved text.
        mbStop = True
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ImportChordsPDF_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If frmWait.Created Then
            frmWait.Close()
        End If
        ' The prompt appears only when text exists and Save was not used; when the prompt returns
        ' OK the result becomes OK and the caller receives the text.
        If (Not mbsaved And Trim(rtbText.Text) <> "") Then
            If ShowMessageBox(getLangMessage("Do you want to save this text?"), getLangMessage("Confirm cancel"), "Yes", "No") = Windows.Forms.DialogResult.OK Then
                Me.DialogResult = DialogResult.OK
            End If
        End If

        ' Resources are released on every close path, and any error while releasing is ignored so
        ' that closing cannot fail.
        Try
            Closeobjects()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ImportChordsPDF_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call settoolstrip(Me.ToolStrip1)
        Call setPanel(Panel2)
        Dim ctl As New imagectl(0, PnlDisplay.Height, PnlDisplay.Panel2, 1)
        ctl.intExtraWidth = 0
        picViewer = ctl.mypb
        picViewer.DocumentAlignment = GdPicture14.ViewerDocumentAlignment.viewerCenter
        ' Drawing a rectangle is the default mouse action, and every extraction path reads that
        ' rectangle.
        picViewer.MouseMode = GdPicture14.ViewerMouseMode.ViewerMouseDrawRec

        picViewer.BackColor = Color.LightGray

        picViewer.ZoomMode = GdPicture14.ViewerZoomMode.ViewerZoomModeFitBoth
        PnlDisplay.Panel2.Controls.Add(picViewer)
        picViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BookmarksTree1.GdViewer = picViewer
        pccOCR.Hide()

        rtbText.Font = New System.Drawing.Font(ff, 16.0!)
        rtbText.SelectionFont = New Font(ff, 16.0!, FontStyle.Regular)
        rtbText.BackColor = CurrentUser.controlBackColour
        rtbText.ForeColor = CurrentUser.controlForeColour
        ' Loading happens after the viewer is built and docked, because BrowseFiles displays the
        ' PDF in picViewer.
        BrowseFiles()
    End Sub

    Sub Closeobjects()
        Try
            InputPDF.CloseDocument()
            picViewer.Clear()
            picViewer.CloseDocument()
            picViewer.Dispose()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs after each page is shown. It keeps rectangle drawing and fit-both zoom in effect,
    ''' finishes the first load, and on later page changes restores the saved rectangle when one
    ''' existed before navigation.
    ''' </summary>
    Private Sub picViewer_PageDisplayed() Handles picViewer.PageDisplayed
        picViewer.MouseMode = GdPicture14.ViewerMouseMode.ViewerMouseDrawRec
        If picViewer.ZoomMode <> GdPicture14.ViewerZoomMode.ViewerZoomModeFitBoth Then
            picViewer.ZoomMode = GdPicture14.ViewerZoomMode.ViewerZoomModeFitBoth
        End If
        Application.DoEvents()

        'disable document browing until pdf file is fully loaded
        If pFirst Then
            ' Disposal errors on the hourglass are ignored so that the panels are re-enabled in
            ' any case.
            Try
                If Not IsNothing(pWait) Then
                    pWait.Dispose()
                End If
            Catch
            End Try

            PnlDisplay.Panel1.Enabled = True
            Me.SplitContainer1.Panel2.Enabled = True
            If frmWait.Created Then
                frmWait.Close()
            End If
            pFirst = False

        ElseIf mbSel Then
            'reset visible coordinates on new/displayed page
            picViewer.SetRectCoordinatesOnDocument(rl, rt, rw, rh)
        End If

        With picViewer

            Dim PageWidth As Double
            Dim PageHeight As Double
            If .GetDocumentType() = GdPicture14.DocumentType.DocumentTypePDF Then
                'In PDF document -> width/height of the page in inches
                PageWidth = .PdfGetPageWidth() / 72
                PageHeight = .PdfGetPageHeight() / 72
            Else
                'In other document -> width/height of the page in inches
                PageWidth = .PageWidth / .HorizontalResolution
                PageHeight = .PageHeight / .VerticalResolution
            End If

        End With
    End Sub

    Sub BrowseFiles()
        ' A new PDF object is created on each load, so Closeobjects and the extract methods work
        ' on this instance.
        InputPDF = New GdPicture14.GdPicturePDF
        Try
            frmWait.Show()
            Application.DoEvents()
            pWait = New HourGlass
            ' Both panels stay disabled until PageDisplayed runs with pFirst set, so the user
            ' cannot browse or extract before the first page is shown.
            PnlDisplay.Panel1.Enabled = False
            Me.SplitContainer1.Panel2.Enabled = False
            mbStop = False
            pFirst = True
            If InputPDF.LoadFromFile(pFileName, False) = GdPicture14.GdPictureStatus.OK Then
                picViewer.DisplayFromGdPicturePDF(InputPDF)
                picViewer.Focus()
            Else
                ' On a failed load, pFirst is cleared and the wait indicators are removed here,
                ' because PageDisplayed will not run to do it; the dialog then closes with Cancel.
                pFirst = False
                pWait.Dispose()
                If (frmWait.Created) Then
                    frmWait.Close()
                End If
                AFmodule.ShowMessageBox(getLangMessage("Error opening ") + pFileName, getLangMessage("Cannot open file"),
                                        "OK", "")
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
            End If
        Catch ex As Exception
            pWait.Dispose()
            If (frmWait.Created) Then
                frmWait.Close()
            End If
            gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        End Try
    End Sub

    Public Sub New(fname As String, pint As Integer)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        pFileName = fname
        ' pint becomes the tab width used in text cleanup.
        pintSpace = pint
    End Sub

    Private Sub SaveToolStripButton_Click(sender As Object, e As EventArgs) Handles SaveToolStripButton.Click
        ' A page count of zero means the file failed to load, so nothing is returned to the
        ' caller.
        If picViewer.PageCount = 0 Then
            ShowMessageBox(getLangMessage("Cannot add - error loading file"), getLangMessage("Error"), "OK", "")
            Return
        End If
        If rtbText.TextLength = 0 Or Trim(rtbText.Text) = "" Then
            ShowMessageBox(getLangMessage("Please extract text to import"), getLangMessage("Please extract text to import"), "OK", "")
            Return
        End If
        Try
            ' Set before Close so that FormClosing skips its save prompt.
            mbsaved = True
            Me.DialogResult = DialogResult.OK

            Me.Close()

        Catch ex As Exception
            gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
        End Try
    End Sub

    Private Sub tsbFirst_Click(sender As Object, e As EventArgs) Handles tsbFirst.Click
        If picViewer.CurrentPage > 1 Then
            ' The rectangle is captured before the page changes, because PageDisplayed reapplies
            ' it from rl/rt/rw/rh. The CurrentPage guard lets navigation run only when another
            ' page exists in that direction.
            mbSel = AreaSelected()
            picViewer.DisplayFirstPage()
        End If
    End Sub

    Private Sub tsbLast_Click(sender As Object, e As EventArgs) Handles tsbLast.Click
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

    Private Sub rtbText_TextChanged(sender As Object, e As EventArgs) Handles rtbText.TextChanged
        ' Save is enabled only while the box holds non-whitespace text, which matches the check in
        ' Save itself.
        If rtbText.TextLength = 0 Or Trim(rtbText.Text) = "" Then
            Me.SaveToolStripButton.Enabled = False
            Return
        End If
        Me.SaveToolStripButton.Enabled = True

    End Sub

    ''' <summary>
    ''' Returns cleaned text from the rectangle, converted to inches as GetPageTextArea expects.
    ''' With no rectangle it shows a prompt and returns an empty string, and it never falls back to
    ''' OCR.
    ''' </summary>
    Private Function getAreaText() As String
        If picViewer.PageCount = 0 Then
            Call ShowMessageBox(getLangMessage("Cannot extract - error loading file"), "Cannot extract", "OK", "")
            Return ""
        End If
        If InputPDF Is Nothing Then
            Call ShowMessageBox(getLangMessage("Cannot extract - PDf file not loaded"), "Cannot extract", "OK", "")
            Return ""
        End If
        Dim tempstring As String = ""
        Dim top As Single, left As Single, width As Single, height As Single
        If picViewer.IsRect Then
            picViewer.GetRectCoordinatesOnDocumentInches(left, top, width, height)
            tempstring = InputPDF.GetPageTextArea(left, top, width, height)
        Else
            ShowMessageBox(getLangMessage("No area selected. Hold the left mouse button and drage to select an area."), "Select area", "OK", "")
            Return ""
        End If

        Try
            'remove extraneous # before #H, #m etc.
            tempstring = Replace(tempstring, vbCrLf + "#" + vbCrLf, "#")
            ' Cleanup order matters. A lone # on its own line is first joined to its neighbours,
            ' so "F" CRLF "#" CRLF "m7" becomes "F#m7". Tabs then become pintSpace spaces, so one
            ' tab becomes four spaces when pintSpace is 4. Finally a space before # and a space
            ' between # and m are removed, so "F #" becomes "F#" and "C# m" becomes "C#m".
            tempstring = Replace(tempstring, vbTab, Space(pintSpace))
            tempstring = Replace(tempstring, " #", "#")
            tempstring = Replace(tempstring, "# m", "#m")

            Return tempstring
        Catch ex As Exception
            gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Applies the same cleanup as getAreaText to the full text of InputPDF's current page. The
    ''' intPage argument is not read.
    ''' </summary>
    Private Function getText(intPage As Integer) As String
        If picViewer.PageCount = 0 Then
            Call ShowMessageBox(getLangMessage("Cannot extract - error loading file"), "Cannot extract", "OK", "")
            Return ""
        End If
        If InputPDF Is Nothing Then
            Call ShowMessageBox(getLangMessage("Cannot extract - PDf file not loaded"), "Cannot extract", "OK", "")
            Return ""
        End If
        'Get text without rectangle - always entire page text is extracted

        Dim tempstring As String = ""


        Try
            tempstring = Replace(InputPDF.GetPageText, vbCrLf + "#" + vbCrLf, "#")
            tempstring = Replace(tempstring, vbTab, Space(pintSpace))
            tempstring = Replace(tempstring, " #", "#")

            tempstring = Replace(tempstring, "# m", "#m")
            Return tempstring
        Catch ex As Exception
            gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
            Return ""
        End Try
    End Function

    Private Sub btnExtract_Click(sender As Object, e As EventArgs) Handles btnExtract.Click
        Dim pstr As String = ""
        ' The OCR explanation button is hidden before each extraction and shown again only when
        ' this extraction reaches the OCR fallback.
        Me.btnOCR.Visible = False
        pstr = ExtractText()

        If Trim(pstr) <> "" Then
            ' The text goes in at the caret, replacing any selection, so several extractions add
            ' up in one box.
            rtbText.SelectedText = alignedText(pstr, intLanguage)
        End If



    End Sub
    ''' <summary>
    ''' Returns the rectangle's text-layer text, or with no rectangle the whole page's text when
    ''' PageHasText reports any. When the result is empty, it falls back to OCR. The result is
    ''' returned without the # and tab cleanup.
    ''' </summary>
    Private Function ExtractText() As String

        If picViewer.PageCount = 0 Then
            MsgBox(LanguageStrings.getLangMessage("Cannot extract - error loading file"))
            Return ""
        End If
        If InputPDF Is Nothing Then
            MsgBox(LanguageStrings.getLangMessage("Cannot extract - PDf file not loaded"))
            Return ""
        End If

        Dim tempstring As String
        Dim top As Single, left As Single, width As Single, height As Single
        tempstring = ""
        ' Text-layer extraction takes the rectangle in inches, while the OCR call below takes the
        ' same rectangle in viewer document units.
        If picViewer.IsRect Then
            picViewer.GetRectCoordinatesOnDocumentInches(left, top, width, height)
            tempstring = InputPDF.GetPageTextArea(left, top, width, height)
        Else
            Try
                If InputPDF.PageHasText Then
                    tempstring = InputPDF.GetPageText
                End If
            Catch ex As Exception
            End Try
        End If
        ' An empty string covers three cases: a scanned page with no text layer, a rectangle
        ' holding no text, and a page-text failure that was caught above.
        If tempstring = "" Then
            Me.Cursor = Cursors.WaitCursor
            Try
                Me.pccOCR.Show()
                Me.pccOCR.Refresh()
                Dim left1, top1, width1, height1 As Integer
                If picViewer.IsRect Then
                    picViewer.GetRectCoordinatesOnDocument(left1, top1, width1, height1)
                    tempstring = ocr_text(left1, top1, width1, height1)
                Else
                    ' With no rectangle, the OCR routine receives zeros for the region.
                    tempstring = ocr_text(0, 0, 0, 0)
                End If

                ' btnOCR appears only after an OCR pass that did not throw, so clicking it
                ' explains where the text came from.
                Me.btnOCR.Visible = True
                pccOCR.Hide()
            Catch ex As Exception
                Me.pccOCR.Hide()
            End Try


            Me.Cursor = Cursors.Default


        End If
        Return tempstring


    End Function
    ''' <summary>
    ''' Renders the current PDF page to an image and runs OCR on the given region. It returns the
    ''' recognized text, or the engine status text when the document has no OCR result. If an
    ''' exception occurs, it shows the error and returns an empty string.
    ''' </summary>
    Private Function ocr_text(LeftArea As Integer, TopArea As Integer, WidthArea As Integer, HeightArea As Integer) As String
        Dim result As String = ""
        Dim OCRcontext As GdPicture14.OCRContext = 0
        Dim ResHor As Single
        Dim resOCR As Integer
        ResHor = picViewer.HorizontalResolution
        ' The OCR resolution is three times the viewer's resolution below 80 and is fixed at 300
        ' otherwise. For example, 72 gives 216 and 96 gives 300.
        If ResHor < 80 Then
            resOCR = 3 * ResHor
        Else
            resOCR = 300
        End If
        Me.Cursor = Cursors.WaitCursor
        Using gdpOCR As New GdPicture14.GdPictureOCR
            Dim doc As Ocr.Document = Nothing
            Try
                doc = New Ocr.Document(gdpOCR)

                Try
                    ' A rendering failure is ignored here, so SetImage receives whatever ImageId
                    ' holds, and any resulting error is reported by the outer Catch.
                    doc.ImageId = InputPDF.RenderPageToGdPictureImageEx(resOCR)
                Catch ex As Exception
                End Try

                gdpOCR.SetImage(doc.ImageId)
                gdpOCR.ResetSelectedDictionaries()
                ' Language data is loaded from the OCR folder next to the application executable.
                gdpOCR.ResourceFolder = IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "OCR")
                ' The dictionary follows the song's notation: 1 German, 2 French, else English.
                gdpOCR.AddLanguage(If(intLanguage = 1, GdPicture14.OCRLanguage.GERMAN, If(intLanguage = 2, GdPicture14.OCRLanguage.FRENCH, GdPicture14.OCRLanguage.ENGLISH)))

                gdpOCR.Context = OCRcontext
                gdpOCR.OCRMode = GdPicture14.OCRMode.OCROneLinePerRegion
                gdpOCR.CharacterSet = ""
                ' Viewer coordinates are scaled by resOCR/ResHor into pixels of the rendered
                ' image. At 96 viewer resolution and 300 for OCR, a left edge of 100 becomes about
                ' 312.
                gdpOCR.SetROI(LeftArea * resOCR / ResHor, TopArea * resOCR / ResHor, WidthArea * resOCR / ResHor, HeightArea * resOCR / ResHor)


                doc.OcrResultId = gdpOCR.RunOCR


                Cursor.Current = Cursors.Default
                If doc.HasOcr = False Then
                    'Status is displayed here.
                    result = gdpOCR.GetStat().ToString()

                Else
                    'This is where the result is output.
                    result = doc.OCRResult

                End If
            Catch ex As Exception
                gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
            Finally
                ' The document is closed even when OCR throws, and the Using block disposes the
                ' engine afterwards.
                If doc IsNot Nothing Then
                    doc.Close()
                End If
            End Try

        End Using


        Return result
    End Function

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        Me.rtbText.Clear()
    End Sub

    Private Sub ImportChordsPDF2_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If CurrentUser.showPDFtip = True Then
            ChordPDFtip.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Shown only after an extraction used OCR, to tell the user that the text was recognized from
    ''' an image and may need editing.
    ''' </summary>
    Private Sub btnOCR_Click(sender As Object, e As EventArgs) Handles btnOCR.Click
        ShowMessageBox("This PDF file does not contain a chord sheet as text. It contains an image or picture of the chord sheet, which may have been produced from a scanner. The software has attempted to do Optical Character Recognition (OCR) on the image to extract the chord sheet.Some editing may be required after extracting the chord sheet.", "OCR required", "OK", "")
    End Sub
End Class
