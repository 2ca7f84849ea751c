' Implements the annotation drawing tools and zoom commands of a full-screen page viewer built on
' the GdPicture viewer and its annotation manager. A tool handler unchecks the other tool buttons,
' calls CloseWindows(0), then runs a draw routine. That routine calls beginAnnot for a fresh
' PageAnnotation, seeds its colours and sizes, calls setInitAttr, and mirrors the annotation onto
' the property panel through setAnnotProperties. It then records m_drawingMode and starts the
' viewer's interactive add. The embedded-image tools for symbols, marks and page links start no
' interactive add; the viewer's Click handler places the image, or pastes copied annotation XML,
' at the clicked point.
Imports GdPicture14
Imports GdPicture14.Annotations
Imports System.Drawing.Drawing2D

Partial Public Class FullScreenNew2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the viewer's annotation path back into mySong, then ends annotating. Chord pages are
    ''' keyed in chordAnnots by page number as text. Other pages store the path, jump mark and mark
    ''' type on the image at ImgIndex. Any exception, including an ImgIndex outside the Images
    ''' range, is swallowed by the outer or inner Try.
    ''' </summary>
    Private Sub updateSongAnnots()
        Try
            With picviewer
                If .dispType = DisplayType.Chords Then
                    Try
                        ' Adding by key fails when the key already exists, so the page's old entry
                        ' is removed first; on a page with no entry yet, the Remove error is
                        ' swallowed.
                        mySong.chordAnnots.Remove(.songPageNo.ToString)
                    Catch ex As Exception
                    End Try

                    mySong.chordAnnots.Add(.AnnotPath, .songPageNo.ToString, Nothing, Nothing)

                Else
                    Try
                        mySong.Images(.ImgIndex).pageAnnotPath = .AnnotPath
                        mySong.Images(.ImgIndex).pageJumpMark = strjumpmark
                        mySong.Images(.ImgIndex).JumpMarkType = intMarkType

                    Catch ex As Exception
                    End Try

                End If
                ' m_curAnnotated is raised before endAnnot runs, on both the chord and image
                ' paths.
                m_curAnnotated = True
                endAnnot()
                ' Page marks are refreshed only for display types whose value is above zero, and
                ' are given a one-based page number: ImgIndex 2 refreshes page 3.
                If .dispType > 0 Then
                    updatePageMark(.ImgIndex + 1)
                End If
            End With
        Catch
        End Try
    End Sub

    Private Sub tsm100_click(sender As Object, e As EventArgs) Handles tsm100.Click
        ' A Zoom of 1.0 shows the page at its actual size; the other menu items set 0.5, 1.5 and
        ' 2.0 the same way.
        thispicviewer.Zoom = 1.0
    End Sub

    Private Sub Zoom150_Click(sender As Object, e As EventArgs) Handles tsm150.Click
        thispicviewer.Zoom = 1.5
    End Sub

    Private Sub Zoom200_Click(sender As Object, e As EventArgs) Handles tsm200.Click
        thispicviewer.Zoom = 2.0
    End Sub

    Private Sub ZoomINToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tsmZoomIN.Click
        ' Steps the zoom through the viewer's own increments instead of a fixed factor.
        thispicviewer.ZoomIN()
    End Sub

    Private Sub ZoomOUTToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tsmZoomOUT.Click
        thispicviewer.ZoomOUT()
    End Sub

    Private Sub FitToViewerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tsmFitToViewer.Click
        ' Switching ZoomMode to fit-to-viewer also changes how getHeightWidth sizes placed images.
        thispicviewer.ZoomMode = ViewerZoomMode.ZoomModeFitToViewer
    End Sub

    Private Sub FitToHeightToolStripMenuItem_Click(sender As Object, e As EventArgs)
        thispicviewer.ZoomMode = ViewerZoomMode.ZoomModeHeightViewer
    End Sub

    Private Sub FitToWidthToolStripMenuItem_Click(sender As Object, e As EventArgs)
        thispicviewer.ZoomMode = ViewerZoomMode.ZoomModeWidthViewer
    End Sub

    Private Sub tsm50_Click(sender As Object, e As EventArgs) Handles tsm50.Click
        thispicviewer.Zoom = 0.5
    End Sub

    ''' <summary>
    ''' Copies the current annotation's settings onto the property panel controls and form fields,
    ''' then shows only the panels whose has flags are set. Each field is read only when its flag
    ''' says the annotation supports it. Otherwise m_StrokingColor, m_FillingColor and the arrow
    ''' fields keep earlier values, and the draw routines then pass those values to the viewer. With
    ''' no current annotation nothing happens.
    ''' </summary>
    Private Sub setAnnotProperties()
        If curAnnotation Is Nothing = False Then
            Try

                ' mbFirst is True only while the controls are being loaded from the annotation,
                ' and is cleared again at the end of the Try block.
                Me.mbFirst = True
                With Me.curAnnotation
                    If .hasWidth Then
                        Me.nupLineWidth.Value = .PenWidth
                    End If
                    If .hasSColour Then
                        m_StrokingColor = .StrokingColour
                        btStrokingColor.BackColor = m_StrokingColor
                    End If
                    If .hasFillColour Then
                        m_FillingColor = .FillColour
                        btFillingColor.BackColor = m_FillingColor
                    End If
                    If .hasText Then
                        ' Builds a label such as "Arial, 12pt,Bold" from the font's name, size and
                        ' style.
                        lblFont.Text = .myFont.Name.ToString() & ", " & .myFont.Size & "pt," & .myFont.Style.ToString
                    End If

                    btnTrans.Visible = False
                    If .hasTransparency Then
                        ' A fill of white with alpha 0 is fully transparent, so it is swapped for
                        ' the viewer's back colour to give the fill button a visible colour. The
                        ' swapped value also becomes the fill that the text tool passes to the
                        ' viewer.
                        If m_FillingColor = Color.FromArgb(0, 255, 255, 255) Then
                            m_FillingColor = thispicviewer.BackColor
                        End If
                        btFillingColor.BackColor = m_FillingColor
                    End If
                    If .hasLink Then
                        tbLinkText.Text = .LinkDesc
                        tbLink.Text = .LinkText
                    End If
                    If .hasArrowHead Then
                        mb_arrowFilled = .ArrowFilled
                        ' The second radio button stands for a filled arrowhead, so its checked
                        ' state follows ArrowFilled.
                        rbArrow2.Checked = mb_arrowFilled
                        m_arrowheight = .ArrowHeight
                        m_arrowWidth = .ArrowWidth

                        ' These assignments go through the form fields, so the next arrow drawn
                        ' starts from this annotation's arrowhead size.
                        nArrowW.Value = m_arrowWidth
                        nArrowH.Value = m_arrowheight
                    End If
                    If .hasRotate Then
                        chkRotate.Checked = .rotateOn
                    End If
                    If .hasOpacity Then
                        lblOpacity.Text = .Opacity.ToString
                        ' Opacity is scaled by ten onto the track bar: 0.7 becomes position 7.
                        ' CInt rounds halves to even, so 0.75 gives 7.5 and then 8.
                        tbOpacity.Value = CInt(.Opacity * 10)
                    End If

                    ' The panel visibility is taken from the same flags that decided which fields
                    ' were copied above, so only editable properties are shown.
                    setgbVisible(.hasWidth, .hasSColour, .hasFillColour, .hasText, .hasLink, .hasRotate, .hasOpacity, .hasArrowHead)

                End With
                Me.mbFirst = False
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Shows each property panel only when its flag is True, and hides the rest.
    ''' </summary>
    Private Sub setgbVisible(ByVal lwidthShow As Boolean, ByVal pencolShow As Boolean, ByVal fillcolShow As Boolean, ByVal textShow As Boolean, ByVal linkShow As Boolean,
     ByVal rotateShow As Boolean, ByVal opacityShow As Boolean, ByVal arrowShow As Boolean)
        ' Builds a vertical offset of 50 plus the height and a 5-pixel gap of each panel shown.
        ' With only the width panel (30 high) and pen colour panel (40 high) shown, the total is
        ' 50 + 35 + 45 = 130.
        Dim yloc As Integer = 50
        If lwidthShow Then yloc += pnlLWidth.Height + 5
        If pencolShow Then yloc += pnlPenColour.Height + 5
        If fillcolShow Then yloc += pnlFillColour.Height + 5
        If textShow Then yloc += pnlFont.Height + 5
        If linkShow Then yloc += pnlLink.Height + 5
        If rotateShow Then yloc += pnlRotate.Height + 5
        If opacityShow Then yloc += pnlOpacity.Height + 5
        If arrowShow Then yloc += pnlArrow.Height + 5

        pnlLWidth.Visible = lwidthShow
        pnlPenColour.Visible = pencolShow
        pnlFillColour.Visible = fillcolShow
        pnlFont.Visible = textShow
        pnlLink.Visible = linkShow
        pnlRotate.Visible = rotateShow
        pnlOpacity.Visible = opacityShow
        pnlArrow.Visible = arrowShow

    End Sub

    ''' <summary>
    ''' Resets the form before any tool starts. It drops a pending interactive add left by the
    ''' previous tool and clears the picker windows' selection. It sets pan mouse mode, hides the
    ''' properties panel and replaces curAnnotation with a new PageAnnotation, so no per-annotation
    ''' setting carries over from the previous tool.
    ''' </summary>
    Private Sub beginAnnot()
        thispicviewer.CancelLastAnnotInteractiveAdd()
        Try
            If m_musicsymbols Is Nothing = False Then
                ' The insert flags are read here before they are cleared below. insertSymbol and
                ' insertmark set their flag before calling this method, so the picker's chosen
                ' image is not deselected while its placement is being set up.
                If m_musicsymbols.Created And mbInsertingSymbol = False Then
                    m_musicsymbols.deselectImage()
                End If
            End If
        Catch ex As Exception
        End Try
        Try
            If m_marks Is Nothing = False Then
                If m_marks.Created And mbInsertingMarks = False Then
                    m_marks.deselectImage()
                End If
            End If
        Catch ex As Exception
        End Try
        ' Both insert flags are cleared on every call, so their protection lasts only through the
        ' current beginAnnot.
        mbInsertingSymbol = False
        mbInsertingMarks = False
        ' mbKeepDrawing must be True for the viewer's Click handler to place an embedded image.
        mbKeepDrawing = True
        thispicviewer.MouseMode = ViewerMouseMode.MouseModePan
        pnlProps.Visible = False
        curAnnotation = New PageAnnotation

    End Sub

    ''' <summary>
    ''' Starts a rectangle highlighter in drawing mode 1. The fill colour reaches the viewer through
    ''' setAnnotProperties, which loads m_FillingColor from the annotation because hasFillColour is
    ''' set.
    ''' </summary>
    Private Sub addHighlightRect()

        Me.beginAnnot()

        Me.curAnnotation.FillColour = pHighlightRectColour

        Me.curAnnotation.setInitAttr(Annotation.GdPictureAnnotationType.AnnotationTypeRectangleHighlighter)
        ' Set after setInitAttr, so this is the value setAnnotProperties sees.
        Me.curAnnotation.hasFillColour = True

        Me.setAnnotProperties()
        m_drawingMode = 1
        thispicviewer.AddRectangleHighlighterAnnotInteractive(m_FillingColor)
    End Sub

    Private Sub tsHighlightedRectangle_Click(sender As Object, e As EventArgs) Handles tsbRect.Click
        ' Every tool handler follows this order: uncheck the other tools, close open windows, then
        ' start the tool.
        uncheckToolStripItems(sender)
        CloseWindows(0)
        addHighlightRect()
    End Sub

    Private Sub tsFreeHandHighlighter_fine_Click(sender As Object, e As EventArgs) Handles tsbFHFine.Click
        uncheckToolStripItems(sender)
        CloseWindows(0)
        ' The three freehand highlighter buttons differ only in width, 0.05, 0.1 and 0.2, each
        ' double the one before.
        fhHLLineWidth = 0.05

        setFreehandHighlighter()

    End Sub

    Private Sub tsFreeHandHighlighter_med_Click(sender As Object, e As EventArgs) Handles tsbFHMedium.Click
        uncheckToolStripItems(sender)
        CloseWindows(0)
        fhHLLineWidth = 0.1
        setFreehandHighlighter()
    End Sub

    Private Sub tsFreeHandHighlighter_broad_Click(sender As Object, e As EventArgs) Handles tsbFHBroad.Click
        uncheckToolStripItems(sender)
        CloseWindows(0)
        fhHLLineWidth = 0.2
        setFreehandHighlighter()
    End Sub

    ''' <summary>
    ''' Starts a freehand highlighter in drawing mode 2 at the width set by the calling button. The
    ''' viewer gets m_StrokingColor, which matches pHighlightColour only when the annotation's
    ''' hasSColour flag made setAnnotProperties copy it.
    ''' </summary>
    Private Sub setFreehandHighlighter()
        Me.beginAnnot()

        Me.curAnnotation.StrokingColour = pHighlightColour

        Me.curAnnotation.setInitAttr(Annotation.GdPictureAnnotationType.AnnotationTypeFreeHandHighlighter)

        Me.setAnnotProperties()
        m_drawingMode = 2
        thispicviewer.AddFreeHandHighlighterAnnotInteractive(m_StrokingColor, fhHLLineWidth)

    End Sub

    Private Sub tsRectangle_Click(sender As Object, e As EventArgs) Handles tsbRectangle.Click

        uncheckToolStripItems(sender)
        CloseWindows(0)
        ' The rectangle tools use modes 9 (outline), 11 (rounded outline), 10 (filled) and 12
        ' (filled rounded).
        m_drawingMode = 9
        ' A radius factor of 0.0 gives square corners; the rounded button passes 0.3.
        setRectangle1(Color.Empty, 0.0, False)
        drawRect()
    End Sub

    Private Sub tsRectangle_rnd_Click(sender As Object, e As EventArgs) Handles tsbRoundRect.Click
        uncheckToolStripItems(sender)
        CloseWindows(0)
        m_drawingMode = 11
        setRectangle1(Color.Empty, 0.3, False)
        drawRect()
    End Sub

    Private Sub drawRect()
        ' Outline only: no fill, stroked with the shape outline colour at rcLineWidth, full
        ' opacity.
        thispicviewer.AddRectangleAnnotInteractive(False, True, Color.Empty, pShapeOutlineColour, rcLineWidth, 1.0)
    End Sub

    Private Sub tsFilledRectangle_Click(sender As Object, e As EventArgs) Handles tsbFillRect.Click
        uncheckToolStripItems(sender)
        CloseWindows(0)
        m_drawingMode = 10 'filled
        ' A radius of -1.0 skips the RadiusFactr assignment in setRectangle1, so the new
        ' annotation keeps its own default.
        setRectangle1(pShapeFillColour, -1.0, True)
        drawFilledRect()
    End Sub

    Private Sub tsbFillRoundRect_Click(sender As Object, e As EventArgs) Handles tsbFillRoundRect.Click
        uncheckToolStripItems(sender)
        CloseWindows(0)
        m_drawingMode = 12 'filled rndd corner
        setRectangle1(pShapeFillColour, 0.3, True)
        drawFilledRect()
    End Sub

    Private Sub drawFilledRect()
        ' Filled and stroked, using the shape fill, outline colour, frcLineWidth and the shared
        ' shape opacity.
        thispicviewer.AddRectangleAnnotInteractive(True, True, pShapeFillColour, pShapeOutlineColour, frcLineWidth, pShapeOpacity)
    End Sub

    ''' <summary>
    ''' Prepares a rectangle annotation. Colours are set before setInitAttr. A negative rfact leaves
    ''' the radius untouched. Outline rectangles lose the opacity flag, so setAnnotProperties hides
    ''' the opacity panel; filled ones take pShapeOpacity.
    ''' </summary>
    Private Sub setRectangle1(ByVal fcolor As Color, ByVal rfact As Single, ByVal boolFill As Boolean)
        Me.beginAnnot()
        Me.curAnnotation.StrokingColour = pShapeOutlineColour
        Me.curAnnotation.FillColour = fcolor
        If rfact >= 0 Then Me.curAnnotation.RadiusFactr = rfact
        Me.curAnnotation.setInitAttr(Annotation.GdPictureAnnotationType.AnnotationTypeRectangle)
        If boolFill = False Then
            Me.curAnnotation.hasOpacity = False
        Else
            Me.curAnnotation.Opacity = pShapeOpacity
        End If

        Me.setAnnotProperties()

        ' Runs after setAnnotProperties, because setgbVisible inside it may have shown the fill
        ' panel again.
        If boolFill = False Then
            pnlFillColour.Visible = False
        End If
    End Sub

    Private Sub tsEllipse_Click(sender As Object, e As EventArgs) Handles tsbEllipse.Click
        uncheckToolStripItems(sender)
        CloseWindows(0)
        ' Mode 13 is the outline ellipse and mode 14 the filled one.
        m_drawingMode = 13
        drawEllipse()
    End Sub

    ''' <summary>
    ''' Starts an outline ellipse. The colour is passed straight from the annotation, not through
    ''' m_StrokingColor.
    ''' </summary>
    Private Sub drawEllipse()
        Me.beginAnnot()
        Me.curAnnotation.FillColour = Color.Empty
        ' On a black background, a user whose pen colour is black gets white so the outline stays
        ' visible. The test reads the user's pen colour even though the outline colour used
        ' otherwise is pShapeOutlineColour.
        If thispicviewer.BackColor = Color.Black Then
            If CurrentUser.PenColour = Color.Black Then
                Me.curAnnotation.StrokingColour = Color.White
            Else
                Me.curAnnotation.StrokingColour = pShapeOutlineColour
            End If
        Else
            Me.curAnnotation.StrokingColour = pShapeOutlineColour
        End If
        Me.curAnnotation.setInitAttr(Annotation.GdPictureAnnotationType.AnnotationTypeEllipse)
        Me.curAnnotation.hasOpacity = False
        Me.setAnnotProperties()
        ' Hidden after setAnnotProperties, as for outline rectangles, since an outline ellipse has
        ' no fill.
        pnlFillColour.Visible = False
        thispicviewer.AddEllipseAnnotInteractive(False, True, Color.Empty, Me.curAnnotation.StrokingColour, elLineWidth, 1.0)
    End Sub

    Private Sub tsFilledEllipse_Click(sender As Object, e As EventArgs) Handles tsbFillEllipse.Click
        uncheckToolStripItems(sender)
        CloseWindows(0)
        m_drawingMode = 14
        drawFilledEllipse()
    End Sub
    Private Sub drawFilledEllipse()
        Me.beginAnnot()
        Me.curAnnotation.StrokingColour = pShapeOutlineColour
        Me.curAnnotation.FillColour = pShapeFillColour
        Me.curAnnotation.setInitAttr(Annotation.GdPictureAnnotationType.AnnotationTypeEllipse)
        ' Unlike the outline ellipse, the opacity flag is forced on, so the opacity panel shows.
        Me.curAnnotation.hasOpacity = True
        Me.curAnnotation.Opacity = pShapeOpacity
        Me.setAnnotProperties()
        thispicviewer.AddEllipseAnnotInteractive(True, True, pShapeFillColour, pShapeOutlineColour, felLineWidth, pShapeOpacity)
    End Sub

    ''' <summary>
    ''' Prepares to place the music symbol image file fl in mode 16. No interactive add is started.
    ''' The next click on the viewer runs the image placement in thispicviewer_Click. The insert
    ''' flag is set before beginAnnot so the symbol picker keeps its selection.
    ''' </summary>
    Public Sub insertSymbol(ByVal fl As String)
        mbInsertingSymbol = True
        pMusicSymbol = fl
        Me.beginAnnot()
        m_drawingMode = 16
        Me.curAnnotation.setInitAttr(Annotation.GdPictureAnnotationType.AnnotationTypeEmbeddedImage)
        Me.setAnnotProperties()
        thispicviewer.Cursor = Cursors.Cross
    End Sub

    ''' <summary>
    ''' Same as insertSymbol for a jump mark in mode 17; the image placed comes from the marks
    ''' window's current bitmap, not from fl.
    ''' </summary>
    Public Sub insertmark(ByVal fl As String)
        mbInsertingMarks = True
        pjumpmark = fl
        Me.beginAnnot()
        m_drawingMode = 17
        Me.curAnnotation.setInitAttr(Annotation.GdPictureAnnotationType.AnnotationTypeEmbeddedImage)
        Me.setAnnotProperties()
        thispicviewer.Cursor = Cursors.Cross
    End Sub

    ''' <summary>
    ''' Same pattern for a page link in mode 23. beginAnnot never clears mbInsertingPJump, unlike
    ''' the other two insert flags.
    ''' </summary>
    Public Sub insertpageLink(ByVal fl As String)
        mbInsertingPJump = True
        pPageNo = fl
        Me.beginAnnot()
        m_drawingMode = 23
        Me.curAnnotation.setInitAttr(Annotation.GdPictureAnnotationType.AnnotationTypeEmbeddedImage)
        Me.setAnnotProperties()
        thispicviewer.Cursor = Cursors.Cross
    End Sub

    ''' <summary>
    ''' Handles clicks while annotation editing is on. A checked copy button with copied XML pastes
    ''' that annotation at the click. Otherwise, in the embedded-image modes, it places the chosen
    ''' image centred on the click.
    ''' </summary>
    Private Sub thispicviewer_Click(sender As Object, e As EventArgs) Handles thispicviewer.Click
        If Me.picviewer.AnnoteEditing Then
            Dim x As Single = thispicviewer.GetMouseLeftInDocument
            ' Dividing document pixels by the resolution gives inches: a click 600 pixels in at
            ' 300 dpi gives 2.0.
            x = x / thispicviewer.HorizontalResolution
            Dim y As Single = thispicviewer.GetMouseTopInDocument
            y = y / thispicviewer.VerticalResolution
            If mbCopied AndAlso strannotxml <> "" Then
                If Me.tsbCopy.CheckState = CheckState.Checked Then
                    ' InStr is one-based. For "<Left>1.5</Left>", k is 1 and l is 10, so Mid from
                    ' k + 6 = 7 for l - k - 6 = 3 characters yields "1.5".
                    Dim k As Integer = InStr(strannotxml, "<Left>")
                    Dim l As Integer = InStr(strannotxml, "</Left")
                    If k >= 0 And l > 0 Then
                        Dim strL As String = Mid(strannotxml, k + 6, l - k - 6)
                        ' The value is replaced only when it parses as a number. Replace changes
                        ' every "<Left>1.5" in the text, not just the first tag.
                        If IsNumeric(strL) Then strannotxml = Replace(strannotxml, "<Left>" & strL, "<Left>" & x.ToString)
                    End If

                    k = InStr(strannotxml, "<Top>")
                    l = InStr(strannotxml, "</Top")
                    If k >= 0 And l > 0 Then
                        ' Same extraction for Top, with the five-character "<Top>" tag:
                        ' "<Top>2</Top" gives k 1, l 7 and Mid from 6 for 1 character.
                        Dim strT As String = Mid(strannotxml, k + 5, l - k - 5)
                        If IsNumeric(strT) Then strannotxml = Replace(strannotxml, "<Top>" & strT, "<Top>" & y.ToString)
                    End If

                    ' A separate manager is built from the viewer to add the XML annotation to
                    ' page 1 and save it back to the page.
                    Dim manager As New AnnotationManager()
                    Try

                        If manager.InitFromGdViewer(thispicviewer) = GdPictureStatus.OK Then
                            If manager.SelectPage(1) = GdPictureStatus.OK Then
                                Dim newAnnot As GdPicture14.Annotations.Annotation = manager.AddAnnotationFromXML(strannotxml)
                                If newAnnot Is Nothing = False Then
                                    manager.SaveAnnotationsToPage()
                                    thispicviewer.Redraw()
                                    thispicviewer.Cursor = Cursors.Cross
                                    mbAdded = True
                                End If

                            End If
                        End If

                    Catch ex As Exception

                    End Try
                    ' Close and Dispose sit after the Try, so they run even when the add failed
                    ' and its exception was swallowed.
                    manager.Close()
                    manager.Dispose()
                    ' Leaving here stops a paste click from also going on to place a symbol, mark
                    ' or page link.
                    Exit Sub
                End If
            End If

            ' A click with no annotation selected while the copy button is enabled resets the copy
            ' state.
            If thispicviewer.GetSelectedAnnotationIdx < 0 And tsbCopy.Enabled Then resetCopy(False)

            Select Case m_drawingMode

                Case 16, 17, 23
                    If mbKeepDrawing Then
                        ' Mode 17 goes on only if the marks window isn't created or has a bitmap;
                        ' mode 23 applies the same test to the page-jump window. When the window
                        ' isn't created, the inner Case adds nothing, yet annotations are still
                        ' saved and select mode is entered.
                        If m_drawingMode <> 17 OrElse m_marks.Created = False OrElse m_marks.curBitMap IsNot Nothing Then
                            If m_drawingMode <> 23 OrElse m_pagejump.Created = False OrElse m_pagejump.curBitMap IsNot Nothing Then
                                Dim which_Annot_Manager As AnnotationManager = thispicviewer.GetAnnotationManager()
                                Dim embeddedImage As Annotations.AnnotationEmbeddedImage
                                Dim imageID As Integer
                                Dim which_imaging2 As New GdPictureImaging()
                                ' Sets gInchW and gInchH before placement. The image's top-left is
                                ' set back by half its size, so a click at 2.0 inches with a width
                                ' of 0.5 puts its left edge at 1.75.
                                getHeightWidth()
                                Try
                                    Select Case m_drawingMode
                                        Case 16
                                            imageID = which_imaging2.CreateGdPictureImageFromFile(pMusicSymbol)
                                            If CurrentUser.DropAnnotColor <> Color.Black Then
                                                ' The symbol file's black is recoloured to the
                                                ' user's drop colour unless that colour is black.
                                                which_imaging2.SwapColor(imageID, Color.Black, CurrentUser.DropAnnotColor, 70)
                                            End If
                                            embeddedImage = which_Annot_Manager.AddEmbeddedImageAnnot(imageID, CSng(x - gInchW / 2), CSng(y - gInchH / 2), CSng(gInchW), CSng(gInchH))
                                            which_imaging2.ReleaseGdPictureImage(imageID)
                                            embeddedImage.CanRotate = False
                                            embeddedImage.CanSelect = True
                                            ' Symbols carry empty tags; marks use Tag and page
                                            ' links use ClientTag to hold their jump tag.
                                            embeddedImage.ClientTag = ""
                                            Try
                                                If m_musicsymbols.Created Then
                                                    m_musicsymbols.deselectImage()
                                                    m_musicsymbols.scMain.Panel2Collapsed = True
                                                End If
                                            Catch ex As Exception
                                            End Try
                                        Case 17
                                            If m_marks.Created Then
                                                If m_marks.curBitMap IsNot Nothing Then
                                                    embeddedImage = which_Annot_Manager.AddEmbeddedImageAnnot(m_marks.curBitMap, CSng(x - gInchW / 2), CSng(y - gInchH / 2), CSng(gInchW), CSng(gInchH))
                                                    embeddedImage.CanRotate = False
                                                    embeddedImage.CanSelect = True
                                                    embeddedImage.ClientTag = ""
                                                    ' For a primary mark, the new image takes the mark's
                                                    ' tag and every embedded image with a different Tag
                                                    ' is cleared. Only images sharing the new primary
                                                    ' tag keep a tag.
                                                    If m_marks.chkPrimary.Checked Then
                                                        embeddedImage.Tag = m_marks.JumpMarkTag
                                                        For i As Integer = 0 To thispicviewer.GetAnnotationCount - 1
                                                            Dim a1 As Annotation = thispicviewer.GetAnnotationFromIdx(i)
                                                            If a1.GetAnnotationType = Annotation.GdPictureAnnotationType.AnnotationTypeEmbeddedImage Then
                                                                If a1.Tag <> embeddedImage.Tag Then
                                                                    a1.Tag = ""
                                                                End If
                                                            End If
                                                        Next
                                                    Else
                                                        embeddedImage.Tag = ""
                                                    End If
                                                    m_marks.deselectImage()
                                                End If
                                            End If
                                        Case 23
                                            If m_pagejump.Created Then
                                                If m_pagejump.curBitMap IsNot Nothing Then
                                                    embeddedImage = which_Annot_Manager.AddEmbeddedImageAnnot(m_pagejump.curBitMap, CSng(x - gInchW / 2), CSng(y - gInchH / 2), CSng(gInchW), CSng(gInchH))
                                                    embeddedImage.CanRotate = False
                                                    embeddedImage.CanSelect = True
                                                    ' The page-jump tag goes in ClientTag, unlike marks,
                                                    ' which use Tag.
                                                    embeddedImage.ClientTag = m_pagejump.JumpMarkTag
                                                    m_pagejump.deselectImage()
                                                End If
                                            End If

                                    End Select
                                Catch ex As Exception
                                End Try
                                which_imaging2.Dispose()


                                ' Saving, closing and redrawing come after the Try, so they also
                                ' run when placement threw.
                                which_Annot_Manager.SaveAnnotationsToPage()
                                which_Annot_Manager.Close()
                                thispicviewer.Redraw()
                                mbAdded = True
                                ' Returning to select mode ends the tool, so each insert places
                                ' one image.
                                gotoSelectMode(tsbSelect)
                            End If
                        End If
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Turns the stored pixel size of a placed image into inches. Chord pages use the viewer's
    ''' resolution. Other pages use the page's own resolution and are scaled by the fit ratio in
    ''' fit-to-viewer mode.
    ''' </summary>
    Private Sub getHeightWidth()
        If picviewer.dispType = DisplayType.Chords Then
            gInchH = gPixelH / thispicviewer.VerticalResolution()
            gInchW = gPixelW / thispicviewer.HorizontalResolution
        Else
            If thispicviewer.ZoomMode = ViewerZoomMode.ZoomModeFitToViewer Then
                'determine if height or width was used to fit
                If picviewer.imgHeight > picviewer.imgWidth Then
                    ' A taller-than-wide image is fitted by height. For gPixelH 100 at 100 dpi,
                    ' image height 2000 and viewer height 1000, the height is 1 × 2 = 2 inches.
                    gInchH = CDbl(gPixelH) / CDbl(picviewer.vRes) * (CDbl(picviewer.imgHeight) / CDbl(thispicviewer.Height))
                    gInchW = CDbl(gPixelW) / CDbl(picviewer.hRes) * (CDbl(picviewer.imgHeight) / CDbl(thispicviewer.Height))
                Else
                    ' A wider or square image is fitted by width, so both sides scale by image
                    ' width over viewer width.
                    gInchH = CDbl(gPixelH) / CDbl(picviewer.vRes) * (CDbl(picviewer.imgWidth) / CDbl(thispicviewer.Width))
                    gInchW = CDbl(gPixelW) / CDbl(picviewer.hRes) * (CDbl(picviewer.imgWidth) / CDbl(thispicviewer.Width))
                End If
            Else
                ' In other zoom modes no scaling is applied: 150 pixels at 300 dpi is 0.5 inches.
                gInchH = CDbl(gPixelH) / CDbl(picviewer.vRes)
                gInchW = CDbl(gPixelW) / CDbl(picviewer.hRes)
            End If
        End If
    End Sub

    Private Sub tsLine_Click(sender As Object, e As EventArgs) Handles tsbStraightline.Click
        uncheckToolStripItems(sender)
        CloseWindows(0)
        drawline()
    End Sub

    ''' <summary>
    ''' Starts a straight line in mode 5 with the white-on-black rule used by the ellipse. The
    ''' viewer gets m_StrokingColor as loaded by setAnnotProperties.
    ''' </summary>
    Private Sub drawline()
        Me.beginAnnot()
        m_drawingMode = 5
        If thispicviewer.BackColor = Color.Black Then
            If CurrentUser.PenColour = Color.Black Then
                Me.curAnnotation.StrokingColour = Color.White
            Else
                Me.curAnnotation.StrokingColour = plineColour
            End If
        Else
            Me.curAnnotation.StrokingColour = plineColour
        End If
        Me.curAnnotation.PenWidth = lnLineWidth
        Me.curAnnotation.Opacity = pLineOpacity
        Me.curAnnotation.setInitAttr(Annotation.GdPictureAnnotationType.AnnotationTypeLine)
        Me.setAnnotProperties()
        thispicviewer.AddLineAnnotInteractive(m_StrokingColor, lnLineWidth, LineCap.Flat, LineCap.Flat, pLineOpacity)
    End Sub

    Private Sub tsConnectedLines_Click(sender As Object, e As EventArgs) Handles tsbConnectedLine.Click
        uncheckToolStripItems(sender)
        CloseWindows(0)
        drawConnectedline()
    End Sub

    ''' <summary>
    ''' Connected lines in mode 6 use plineColour with no white-on-black substitution.
    ''' </summary>
    Private Sub drawConnectedline()
        Me.beginAnnot()
        m_drawingMode = 6
        Me.curAnnotation.StrokingColour = plineColour
        Me.curAnnotation.PenWidth = lnLineWidth
        Me.curAnnotation.Opacity = pLineOpacity
        Me.curAnnotation.setInitAttr(Annotation.GdPictureAnnotationType.AnnotationTypeConnectedLines)
        Me.setAnnotProperties()
        thispicviewer.AddConnectedLinesAnnotInteractive(m_StrokingColor, lnLineWidth, pLineOpacity)
    End Sub

    Private Sub tsLineArraw_Click(sender As Object, e As EventArgs) Handles tsbArrow.Click
        uncheckToolStripItems(sender)
        CloseWindows(0)
        drawArrow()
    End Sub

    ''' <summary>
    ''' Starts an arrow in mode 8. The arrowhead size and fill come from the form fields, which
    ''' setAnnotProperties writes back unchanged, so each arrow starts from the previous arrow's
    ''' settings.
    ''' </summary>
    Private Sub drawArrow()
        Me.beginAnnot()
        m_drawingMode = 8
        If thispicviewer.BackColor = Color.Black Then
            If CurrentUser.PenColour = Color.Black Then
                Me.curAnnotation.StrokingColour = Color.White
            Else
                Me.curAnnotation.StrokingColour = plineColour
            End If
        Else
            Me.curAnnotation.StrokingColour = plineColour
        End If
        Me.curAnnotation.PenWidth = lnLineWidth
        Me.curAnnotation.ArrowWidth = m_arrowWidth
        Me.curAnnotation.ArrowHeight = m_arrowheight
        Me.curAnnotation.ArrowFilled = mb_arrowFilled
        Me.curAnnotation.Opacity = pLineOpacity
        Me.curAnnotation.setInitAttr(Annotation.GdPictureAnnotationType.AnnotationTypeLineArrow)
        Me.setAnnotProperties()
        thispicviewer.AddLineArrowAnnotInteractive(m_StrokingColor, lnLineWidth, m_arrowWidth, m_arrowheight, mb_arrowFilled, pLineOpacity)
    End Sub

    Private Sub tsText_Click(sender As Object, e As EventArgs) Handles tsText.Click
        uncheckToolStripItems(sender)
        CloseWindows(0)
        drawText()
    End Sub

    ''' <summary>
    ''' Starts a text box in mode 3. Its fill is the viewer's back colour, which the viewer receives
    ''' as m_FillingColor after setAnnotProperties.
    ''' </summary>
    Private Sub drawText()
        Me.beginAnnot()
        m_drawingMode = 3
        Me.curAnnotation.myFont = annFont
        Me.curAnnotation.StrokingColour = pTextForeColour
        Me.curAnnotation.FillColour = Me.thispicviewer.BackColor
        Me.curAnnotation.setInitAttr(Annotation.GdPictureAnnotationType.AnnotationTypeText)
        Me.curAnnotation.Opacity = pTextOpacity
        Me.setAnnotProperties()
        thispicviewer.AddTextAnnotationInteractive(pDefaultText, m_StrokingColor, annFont.Name, annFont.Style, annFont.SizeInPoints,
                                               True, Color.Black, m_FillingColor, pTextOpacity, 0)
    End Sub

    Private Sub tsStickyNote_Click(sender As Object, e As EventArgs) Handles tsStickyNote.Click
        uncheckToolStripItems(sender)
        CloseWindows(0)
        drawSticky()
    End Sub

    Private Sub drawSticky()
        Me.beginAnnot()
        m_drawingMode = 4
        Me.curAnnotation.myFont = annSFont
        Me.curAnnotation.setInitAttr(Annotation.GdPictureAnnotationType.AnnotationTypeStickyNote)
        Me.setAnnotProperties()
        ' CInt rounds half to even, so a 10.5-point sticky note font is passed as 10.
        thispicviewer.AddStickyNoteAnnotationInteractive(pDefaultText, Color.Black, annSFont.Name, annSFont.Style, CInt(annSFont.SizeInPoints), 1.0, 0)
    End Sub

    Private Sub tsbFinePen_Click(sender As Object, e As EventArgs) Handles tsbFinePen.Click
        uncheckToolStripItems(sender)
        CloseWindows(0)
        DrawFinePen()
    End Sub

    ''' <summary>
    ''' Starts the fine pen in mode 20 with a fixed width of 0.01 and full opacity. The width,
    ''' opacity and rotate flags are cleared after setInitAttr, so setAnnotProperties hides those
    ''' panels.
    ''' </summary>
    Private Sub DrawFinePen()
        Me.beginAnnot()
        m_drawingMode = 20
        If thispicviewer.BackColor = Color.Black Then
            If CurrentUser.PenColour = Color.Black Then
                Me.curAnnotation.StrokingColour = Color.White
            Else
                Me.curAnnotation.StrokingColour = CurrentUser.PenColour
            End If
        Else
            Me.curAnnotation.StrokingColour = CurrentUser.PenColour
        End If
        ' The colour is captured before setAnnotProperties and passed directly to the viewer.
        Dim c As Color = Me.curAnnotation.StrokingColour

        Me.curAnnotation.PenWidth = 0.01
        Me.curAnnotation.Opacity = 1
        Me.curAnnotation.setInitAttr(Annotation.GdPictureAnnotationType.AnnotationTypeFreeHand)
        Me.curAnnotation.hasOpacity = False
        Me.curAnnotation.hasWidth = False
        Me.curAnnotation.hasRotate = False

        Me.setAnnotProperties()

        thispicviewer.AddFreeHandAnnotInteractive(c, 0.01, LineCap.Flat, LineCap.Flat, 1)
    End Sub

    Private Sub tsFreeHand_Click(sender As Object, e As EventArgs) Handles tsbFreehandLine.Click
        uncheckToolStripItems(sender)
        CloseWindows(0)
        drawFreehand()
    End Sub
End Class
