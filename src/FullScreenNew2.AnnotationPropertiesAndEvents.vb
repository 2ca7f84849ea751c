' Connects the toolbar drawing tools, the floating properties panel and the annotation viewer's
' events for this form. A tool click unchecks the other toolbar items and hides the helper
' windows. It then calls a draw method, which sets m_drawingMode, configures curAnnotation and
' starts an interactive add on thispicviewer. When the user finishes a shape,
' AnnotationAddedByUser tags it with that mode and usually re-arms the same tool, so drawing
' continues until select mode is chosen. The panel handlers share one pattern: skip while mbFirst
' is set, cancel any pending interactive add unless mbKeepDrawing, look up the selected
' annotation, change it and curAnnotation, refresh PropertyGrid1 and set mbAdded.
Imports MibeVel.clsGeneral
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports GdPicture14
Imports GdPicture14.Annotations
Imports System.Drawing.Drawing2D

Partial Public Class FullScreenNew2
    Inherits System.Windows.Forms.Form

#Region "New Drawing Functions"

    ''' <summary>
    ''' Arms the freehand pen and records mode 7, which AnnotationAddedByUser uses to re-arm this
    ''' tool after every stroke. On a black viewer background, a black user pen colour is swapped
    ''' for white so the stroke stays visible; otherwise pPencolour is used.
    ''' </summary>
    Private Sub drawFreehand()
        'minimised 29/5/2017
        beginAnnot()
        m_drawingMode = 7
        If thispicviewer.BackColor = Color.Black Then
            If CurrentUser.PenColour = Color.Black Then
                curAnnotation.StrokingColour = Color.White
            Else
                curAnnotation.StrokingColour = pPencolour
            End If
        Else
            curAnnotation.StrokingColour = pPencolour
        End If
        curAnnotation.PenWidth = fhLineWidth
        curAnnotation.Opacity = pfhOpacity
        curAnnotation.setInitAttr(GdPicture14.Annotations.Annotation.GdPictureAnnotationType.AnnotationFreeHand)
        setAnnotProperties()
        ' The interactive add takes its colour from m_StrokingColor and its width from
        ' nupLineWidth, not from the curAnnotation values set just above; only the opacity
        ' pfhOpacity is passed to both.
        thispicviewer.AddFreeHandAnnotInteractive(m_StrokingColor, Convert.ToSingle(nupLineWidth.Value), LineCap.Flat, LineCap.Flat, pfhOpacity) 'draw free hand annotation
    End Sub
    Private Sub tsLink_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsLink.Click
        uncheckToolStripItems(sender)
        ' Passing 0 matches none of the exclusions in CloseWindows, so all three helper windows
        ' are hidden.
        CloseWindows(0)
        drawlink()
    End Sub
    ''' <summary>
    ''' Mode 19 is not re-armed after an add: AnnotationAddedByUser unchecks the toolbar and closes
    ''' the windows instead, so each link needs a fresh click on the link tool.
    ''' </summary>
    Private Sub drawlink()
        'minimised 29/5/2017
        beginAnnot()
        m_drawingMode = 19
        curAnnotation.setInitAttr(GdPicture14.Annotations.Annotation.GdPictureAnnotationType.AnnotationLink)
        setAnnotProperties()
        Dim strLink As String = tbLinkText.Text
        Dim strLinkk As String = tbLink.Text
        ' The link text comes from tbLinkText and the target from tbLink, as typed at the moment
        ' the tool is armed; later edits reach only a selected link, through changeLink.
        thispicviewer.AddLinkAnnotationInteractive(strLink, strLinkk, Color.Blue, Color.Red, "Arial", FontStyle.Underline, FontStyle.Bold Or FontStyle.Underline, 1.0F, 0.0F)
    End Sub
    Private Sub tsbRFine_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbRFine2.Click
        uncheckToolStripItems(sender)
        CloseWindows(0)
        ' The three eraser buttons differ only in this width: 0.04, 0.1 and 0.2 for fine, medium
        ' and broad.
        eraserLinew = 0.04F
        setEraser()
    End Sub
    Private Sub tsbRMedium_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbRMedium2.Click
        uncheckToolStripItems(sender)
        CloseWindows(0)
        eraserLinew = 0.1F
        setEraser()
    End Sub
    Private Sub tsbRBroad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbRBroad2.Click
        uncheckToolStripItems(sender)
        CloseWindows(0)
        eraserLinew = 0.2F
        setEraser()
    End Sub
    ''' <summary>
    ''' The eraser is a freehand stroke painted in the user's control background colour, so it
    ''' covers the marks beneath rather than deleting them. Mode 18 re-arms it after each stroke.
    ''' </summary>
    Private Sub setEraser()
        'minimised 29/5/2017
        beginAnnot()
        m_drawingMode = 18
        curAnnotation.StrokingColour = CurrentUser.controlBackColour
        curAnnotation.PenWidth = eraserLinew
        curAnnotation.setInitAttr(GdPicture14.Annotations.Annotation.GdPictureAnnotationType.AnnotationFreeHand)
        ' These flags are set after setInitAttr and before setAnnotProperties, so they are in
        ' place when the properties are applied for the eraser.
        curAnnotation.hasOpacity = False
        curAnnotation.hasWidth = False
        curAnnotation.hasRotate = False
        setAnnotProperties()
        ' Full opacity (1.0) is passed so the background colour completely covers what lies under
        ' the stroke.
        thispicviewer.AddFreeHandAnnotInteractive(CurrentUser.controlBackColour, eraserLinew, LineCap.Flat, LineCap.Flat, 1.0F) 'draw free hand annotation
    End Sub
    Private Sub tsbSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSelect.Click
        gotoSelectMode(sender)
        CloseWindows(0)
    End Sub
    ''' <summary>
    ''' Leaves drawing: it clears continuous drawing and cancels any pending interactive add, so the
    ''' next click on the page selects instead of drawing. It also hides the properties panel and
    ''' ends mark and symbol insertion.
    ''' </summary>
    Public Sub gotoSelectMode(ByVal sender As Object)
        mbKeepDrawing = False
        thispicviewer.CancelLastAnnotInteractiveAdd()
        pnlProps.Visible = False
        mbInsertingMarks = False
        mbInsertingSymbol = False
        uncheckToolStripItems(sender)
    End Sub
    ''' <summary>
    ''' The chosen colour always becomes the new default in m_FillingColor and on the button. It is
    ''' applied to an annotation only when mbFirst is false and an annotation is selected.
    ''' </summary>
    Private Sub chgFillColour()
        ' The pending add is cancelled before the dialog opens, so a tool left armed doesn't draw
        ' on the next click.
        If mbKeepDrawing = False Then
            thispicviewer.CancelLastAnnotInteractiveAdd()
        End If
        Dim cldlg As New ColorDialog
        If cldlg.ShowDialog = DialogResult.OK Then
            m_FillingColor = cldlg.Color
            btFillingColor.BackColor = m_FillingColor
            If mbFirst = False Then
                If curAnnotation IsNot Nothing And picviewer IsNot Nothing Then

                    Dim annotId As Integer = thispicviewer.GetSelectedAnnotationIdx()
                    ' A negative index means nothing is selected, so only the default fill colour
                    ' changes.
                    If annotId >= 0 Then
                        curAnnotation.FillColour = m_FillingColor
                        curAnnotation.curAnnot = thispicviewer.GetAnnotationFromIdx(annotId)
                        Try
                            ' Each type keeps its own default. A highlighter colour is also saved
                            ' to the user profile. Rectangles and ellipses share pShapeFillColour.
                            ' Text ignores Transparent, so choosing it leaves a text fill
                            ' unchanged.
                            Select Case curAnnotation.curAnnot.GetAnnotationType()
                                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationRectangleHighlighter
                                    pHighlightRectColour = m_FillingColor
                                    CType(curAnnotation.curAnnot, AnnotationRectangleHighlighter).FillColor = m_FillingColor
                                    CurrentUser.HighlightColour = pHighlightRectColour
                                    CurrentUser.saveHighlightColour()
                                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationRectangle
                                    pShapeFillColour = m_FillingColor
                                    CType(curAnnotation.curAnnot, AnnotationRectangle).FillColor = m_FillingColor
                                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationEllipse
                                    pShapeFillColour = m_FillingColor
                                    CType(curAnnotation.curAnnot, AnnotationEllipse).FillColor = m_FillingColor
                                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationText
                                    If m_FillingColor <> Color.Transparent Then
                                        ptbFillColour = m_FillingColor
                                        CType(curAnnotation.curAnnot, AnnotationText).FillColor = m_FillingColor
                                    End If

                            End Select
                        Catch ex As Exception
                        End Try
                        ' Any error in the type switch is swallowed, so the grid refresh and
                        ' mbAdded still run after a failed cast.
                        PropertyGrid1.Refresh()
                        mbAdded = True
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub btStrokingColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btStrokingColor.Click
        chgStrokeColour()
    End Sub
    Private Sub btFillingColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btFillingColor.Click
        chgFillColour()
    End Sub
    Private Sub tbLinkText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbLinkText.TextChanged
        changeLink()
    End Sub
    ''' <summary>
    ''' Runs on every keystroke in either link box. It copies both boxes into curAnnotation and then
    ''' calls setLinkText against the selected annotation. When nothing is selected, the text waits
    ''' in the boxes for the next drawlink.
    ''' </summary>
    Private Sub changeLink()

        Try
            If mbFirst = False Then
                If mbKeepDrawing = False Then
                    thispicviewer.CancelLastAnnotInteractiveAdd()
                End If
                If curAnnotation IsNot Nothing And picviewer IsNot Nothing Then
                    Dim annotId As Integer = thispicviewer.GetSelectedAnnotationIdx()
                    If annotId >= 0 Then
                        curAnnotation.LinkDesc = tbLinkText.Text
                        curAnnotation.LinkText = tbLink.Text
                        curAnnotation.curAnnot = thispicviewer.GetAnnotationFromIdx(annotId)
                        curAnnotation.setLinkText()
                        PropertyGrid1.Refresh()
                        mbAdded = True
                    End If
                End If
            End If
        Catch

        End Try
    End Sub
    Private Sub tbLink_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbLink.TextChanged
        changeLink()
    End Sub
    ''' <summary>
    ''' Hides each helper window except the one matching intSender: 1 keeps marks, 2 keeps page
    ''' jump, 3 keeps symbols, and any other value hides all three. For example, startMarks passes
    ''' 1, which hides page jump and symbols. Hide keeps the forms alive so they can be shown again.
    ''' </summary>
    Private Sub CloseWindows(ByVal intSender As Integer)
        If intSender <> 1 Then
            Try
                If m_marks IsNot Nothing Then
                    ' Created is checked so that a window never shown, or one already disposed, is
                    ' not touched.
                    If m_marks.Created = True Then
                        m_marks.Hide()
                    End If
                End If
            Catch ex As Exception

            End Try
        End If
        If intSender <> 2 Then
            Try
                If m_pagejump IsNot Nothing Then
                    If m_pagejump.Created = True Then
                        m_pagejump.Hide()
                    End If
                End If
            Catch ex As Exception

            End Try
        End If
        If intSender <> 3 Then
            Try
                If m_musicsymbols IsNot Nothing Then
                    If m_musicsymbols.Created = True Then
                        m_musicsymbols.Hide()
                    End If
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub
    Private Sub tsbGallery_click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbGallery.Click
        startGallery()
    End Sub
    ''' <summary>
    ''' Cancels any pending draw and hides the other windows before showing the symbol window. The
    ''' window is rebuilt when its instance is missing or not Created. Setting Owner keeps it in
    ''' front of this form and minimises it along with the form.
    ''' </summary>
    Private Sub startGallery()
        thispicviewer.CancelLastAnnotInteractiveAdd()
        CloseWindows(3)
        If Me.m_musicsymbols Is Nothing Then
            Me.m_musicsymbols = New InsertSymbol
        End If
        Try
            If Not Me.m_musicsymbols.Created Then
                Me.m_musicsymbols = New InsertSymbol
            End If
            Me.m_musicsymbols.Owner = Me
            Me.m_musicsymbols.Show()
            Me.m_musicsymbols.Activate()
        Catch ex As Exception
            ShowMessageBox(ex.Message, "Error", "OK", "")
        End Try
    End Sub

    Private Sub tsbMarkers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbMarkers.Click
        startMarks()
    End Sub
    ''' <summary>
    ''' Same flow as startGallery, for the marks window.
    ''' </summary>
    Private Sub startMarks()
        thispicviewer.CancelLastAnnotInteractiveAdd()
        CloseWindows(1)
        If Me.m_marks Is Nothing Then
            Me.m_marks = New InsertMark
        End If

        Try
            If Not Me.m_marks.Created Then
                Me.m_marks = New InsertMark
            End If

            Me.m_marks.Owner = Me
            Me.m_marks.Show()
            Me.m_marks.Activate()
        Catch ex As Exception
            ShowMessageBox(ex.Message, "Error", "OK", "")
        End Try

    End Sub
    Private Sub tsPageJump_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsPageJump.Click
        startPageJump()
    End Sub
    ''' <summary>
    ''' Same flow as startGallery, for the page jump window. After Show, the window is told the page
    ''' count taken from mySong.Images.
    ''' </summary>
    Private Sub startPageJump()
        thispicviewer.CancelLastAnnotInteractiveAdd()
        CloseWindows(2)
        If Me.m_pagejump Is Nothing Then
            Me.m_pagejump = New InsertGoTo
        End If

        Try
            If Not Me.m_pagejump.Created Then
                Me.m_pagejump = New InsertGoTo
            End If

            Me.m_pagejump.Owner = Me
            Me.m_pagejump.Show()
            ' checkPages receives the current page count so the window can work within the pages
            ' of this song.
            Me.m_pagejump.checkPages(mySong.Images.Count)
            Me.m_pagejump.Activate()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
#End Region
    ''' <summary>
    ''' Starts dragging the properties panel by its move button. pCoolPoint keeps the grab point in
    ''' the button's own coordinates.
    ''' </summary>
    Private Sub btnMove2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnMove2.MouseDown
        allowPropMove = True
        pCoolPoint = New Point(e.X, e.Y)
        Me.Cursor = Cursors.SizeAll
    End Sub
    Private Sub btnMove2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnMove2.MouseMove
        If allowPropMove = True Then
            ' The panel moves by the mouse's offset from the grab point. For example, if it was
            ' grabbed at (10,5) and the mouse is now at (14,3), the panel moves by +4,-2. Because
            ' the button moves with the panel, the offset stays relative to the grab point on
            ' every move.
            pnlProps.Location = New Point(Me.pnlProps.Location.X + e.X - pCoolPoint.X, Me.pnlProps.Location.Y + e.Y - pCoolPoint.Y)
        End If
    End Sub
    Private Sub btnMove2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnMove2.MouseUp
        allowPropMove = False
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Same drag for the lblType label, so the panel can be moved by its title as well as by
    ''' btnMove2.
    ''' </summary>
    Private Sub lblProps_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblType.MouseDown
        allowPropMove = True
        pCoolPoint = New Point(e.X, e.Y)
        Me.Cursor = Cursors.SizeAll
    End Sub
    Private Sub lblProps_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblType.MouseMove
        If allowPropMove = True Then
            pnlProps.Location = New Point(Me.pnlProps.Location.X + e.X - pCoolPoint.X, Me.pnlProps.Location.Y + e.Y - pCoolPoint.Y)
        End If
    End Sub
    Private Sub lblProps_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblType.MouseUp
        allowPropMove = False
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub btnPColour_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPColour.Click
        chgStrokeColour()
    End Sub
    Private Sub btnFColour_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFColour.Click
        chgFillColour()
    End Sub
    ''' <summary>
    ''' Copies the checkbox into CanRotate on the selected annotation. New annotations start with
    ''' rotation off, as set in AnnotationAddedByUser.
    ''' </summary>
    Private Sub chkRotate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRotate.Click

        Try
            If mbFirst = False Then
                If mbKeepDrawing = False Then
                    thispicviewer.CancelLastAnnotInteractiveAdd()
                End If
                If curAnnotation IsNot Nothing And picviewer IsNot Nothing Then
                    Dim annotId As Integer = thispicviewer.GetSelectedAnnotationIdx()
                    If annotId >= 0 Then
                        curAnnotation.curAnnot = thispicviewer.GetAnnotationFromIdx(annotId)
                        Try
                            If chkRotate.Checked Then
                                curAnnotation.curAnnot.CanRotate = True
                            Else
                                curAnnotation.curAnnot.CanRotate = False
                            End If
                        Catch ex As Exception

                        End Try
                        PropertyGrid1.Refresh()
                        mbAdded = True
                    End If
                End If
            End If
        Catch

        End Try
    End Sub
    ''' <summary>
    ''' curAnnotation.ArrowWidth is updated for any selected type. The annotation itself and the
    ''' m_arrowWidth default change only when a line arrow is selected.
    ''' </summary>
    Private Sub nArrowW_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nArrowW.ValueChanged

        Try
            If mbFirst = False Then
                If mbKeepDrawing = False Then
                    thispicviewer.CancelLastAnnotInteractiveAdd()
                End If
                If curAnnotation IsNot Nothing And picviewer IsNot Nothing Then
                    Dim annotId As Integer = thispicviewer.GetSelectedAnnotationIdx()
                    If annotId >= 0 Then
                        curAnnotation.ArrowWidth = Convert.ToSingle(nArrowW.Value)
                        curAnnotation.curAnnot = thispicviewer.GetAnnotationFromIdx(annotId)
                        Try
                            Dim annottype As Annotations.Annotation.GdPictureAnnotationType
                            annottype = curAnnotation.curAnnot.GetAnnotationType()
                            Select Case annottype
                                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationLineArrow
                                    m_arrowWidth = Convert.ToSingle(nArrowW.Value)
                                    CType(curAnnotation.curAnnot, AnnotationLineArrow).ArrowWidth = Convert.ToSingle(nArrowW.Value)
                            End Select
                        Catch ex As Exception

                        End Try
                        PropertyGrid1.Refresh()
                        mbAdded = True
                    End If
                End If
            End If
        Catch

        End Try
    End Sub
    ''' <summary>
    ''' The font dialog opens only when a text or sticky note annotation is selected, and it is
    ''' seeded with that type's current default font. A cancelled dialog changes nothing.
    ''' </summary>
    Private Sub btnText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnText.Click


        Try
            If mbFirst = False Then
                If mbKeepDrawing = False Then
                    thispicviewer.CancelLastAnnotInteractiveAdd()
                End If
                If curAnnotation IsNot Nothing And picviewer IsNot Nothing Then
                    Dim annotId As Integer = thispicviewer.GetSelectedAnnotationIdx()
                    If annotId >= 0 Then
                        Dim ft As New FontDialog()
                        curAnnotation.curAnnot = thispicviewer.GetAnnotationFromIdx(annotId)
                        Try
                            Select Case curAnnotation.curAnnot.GetAnnotationType()
                                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationText
                                    ft.Font = annFont
                                    If ft.ShowDialog() = DialogResult.OK Then
                                        annFont = ft.Font
                                        CType(curAnnotation.curAnnot, AnnotationText).FontName = annFont.Name
                                        ' Text takes Font.Size, while sticky notes take
                                        ' SizeInPoints. Only the text size is saved to the user
                                        ' profile.
                                        CType(curAnnotation.curAnnot, AnnotationText).FontSize = annFont.Size
                                        CType(curAnnotation.curAnnot, AnnotationText).FontStyle = annFont.Style
                                        ' The label reads as name, size with "pt", then style, for
                                        ' example "Arial, 12pt,Bold".
                                        lblFont.Text = annFont.Name.ToString & ", " & annFont.Size & "pt," & annFont.Style.ToString
                                        PropertyGrid1.Refresh()
                                        CurrentUser.AnnotTextSize = annFont.Size
                                        CurrentUser.saveAnnotTextSize()
                                        mbAdded = True
                                    End If
                                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationStickyNote
                                    ft.Font = annSFont
                                    If ft.ShowDialog() = DialogResult.OK Then
                                        annSFont = ft.Font
                                        CType(curAnnotation.curAnnot, AnnotationStickyNote).FontName = annSFont.Name
                                        CType(curAnnotation.curAnnot, AnnotationStickyNote).FontSize = annSFont.SizeInPoints
                                        CType(curAnnotation.curAnnot, AnnotationStickyNote).FontStyle = annSFont.Style
                                        lblFont.Text = annSFont.Name.ToString & ", " & annSFont.Size & "pt," & annSFont.Style.ToString
                                        PropertyGrid1.Refresh()
                                        mbAdded = True
                                    End If
                            End Select
                        Catch ex As Exception
                        End Try
                    End If
                End If
            End If
        Catch

        End Try

    End Sub
    ''' <summary>
    ''' Mirrors nArrowW_ValueChanged for arrow head height and the m_arrowheight default.
    ''' </summary>
    Private Sub nArrowH_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nArrowH.ValueChanged

        Try
            If mbFirst = False Then
                If mbKeepDrawing = False Then
                    thispicviewer.CancelLastAnnotInteractiveAdd()
                End If
                If curAnnotation IsNot Nothing And picviewer IsNot Nothing Then
                    Dim annotId As Integer = thispicviewer.GetSelectedAnnotationIdx()
                    If annotId >= 0 Then
                        curAnnotation.ArrowHeight = Convert.ToSingle(nArrowH.Value)
                        curAnnotation.curAnnot = thispicviewer.GetAnnotationFromIdx(annotId)
                        Try
                            Dim annottype As Annotations.Annotation.GdPictureAnnotationType
                            annottype = curAnnotation.curAnnot.GetAnnotationType()
                            Select Case annottype
                                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationLineArrow
                                    m_arrowheight = Convert.ToSingle(nArrowH.Value)
                                    CType(curAnnotation.curAnnot, AnnotationLineArrow).ArrowHeight = Convert.ToSingle(nArrowH.Value)
                            End Select
                        Catch ex As Exception

                        End Try
                        PropertyGrid1.Refresh()
                        mbAdded = True
                    End If
                End If
            End If
        Catch

        End Try
    End Sub
    Private Sub rbArrow1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbArrow1.CheckedChanged
        checkArrow()
    End Sub

    ''' <summary>
    ''' Shared by both radio buttons; filled means rbArrow2 is checked. A switch raises
    ''' CheckedChanged on both buttons, so this runs twice with the same result.
    ''' </summary>
    Private Sub checkArrow()

        Try
            If mbFirst = False Then
                If mbKeepDrawing = False Then
                    thispicviewer.CancelLastAnnotInteractiveAdd()
                End If
                If curAnnotation IsNot Nothing And picviewer IsNot Nothing Then
                    Dim annotId As Integer = thispicviewer.GetSelectedAnnotationIdx()
                    If annotId >= 0 Then
                        curAnnotation.ArrowFilled = rbArrow2.Checked
                        curAnnotation.curAnnot = thispicviewer.GetAnnotationFromIdx(annotId)
                        Try
                            Dim annottype As Annotations.Annotation.GdPictureAnnotationType
                            annottype = curAnnotation.curAnnot.GetAnnotationType()
                            Select Case annottype
                                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationLineArrow
                                    mb_arrowFilled = rbArrow2.Checked
                                    CType(curAnnotation.curAnnot, AnnotationLineArrow).ArrowFilled = rbArrow2.Checked
                            End Select
                        Catch ex As Exception

                        End Try
                        PropertyGrid1.Refresh()
                        mbAdded = True
                    End If
                End If
            End If
        Catch

        End Try
    End Sub
    Private Sub rbArrow2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbArrow2.CheckedChanged
        checkArrow()
    End Sub
    ''' <summary>
    ''' Runs after the user finishes drawing. The new annotation is stored with rotation off, and
    ''' the rotate box is cleared to match.
    ''' </summary>
    Private Sub picViewer_AnnotationAddedByUser(ByVal AnnotationIdx As Integer) Handles thispicviewer.AnnotationAddedByUser
        If AnnotationIdx >= 0 Then
            Dim annot As Annotations.Annotation = thispicviewer.GetAnnotationFromIdx(AnnotationIdx)
            Try
                annot.CanRotate = False
                chkRotate.Checked = False
                ' The rectangle cast throws for other types whenever RadiusFactr is above 0. The
                ' catch swallows that error, and CanRotate has already been set by then.
                If curAnnotation.RadiusFactr > 0 Then
                    CType(annot, AnnotationRectangle).RadiusFactor = curAnnotation.RadiusFactr
                End If

            Catch ex As Exception

            End Try


            ' Tag keeps the tool's mode number as text, for example "9" for a plain rectangle.
            annot.Tag = Me.m_drawingMode.ToString
            ' Re-arms the tool that drew the shape so the user can keep drawing. Modes 3, 4 and 19
            ' instead end drawing by unchecking every toolbar item. Mode 21 and any unlisted mode
            ' leave nothing armed.
            Select Case m_drawingMode
                Case 1
                    addHighlightRect()
                Case 2
                    setFreehandHighlighter()
                Case 3, 4, 19
                    uncheckToolStripItems(annot)
                    CloseWindows(0)
                Case 5
                    drawline()
                Case 6
                    drawConnectedline()
                Case 7
                    drawFreehand()
                Case 8
                    drawArrow()
                Case 9
                    ' Modes 9 and 11 differ only in setRectangle1's second argument (0 versus
                    ' 0.3F). Modes 10 and 12 likewise differ only in theirs (-1 versus 0.3F).
                    setRectangle1(Color.Empty, 0, False)
                    drawRect()
                Case 10
                    setRectangle1(Me.pShapeFillColour, -1, True)
                    drawFilledRect()
                Case 11
                    setRectangle1(Color.Empty, 0.3F, False)
                    drawRect()
                Case 12
                    setRectangle1(Me.pShapeFillColour, 0.3F, True)
                    drawFilledRect()
                Case 13
                    drawEllipse()
                Case 14
                    drawFilledEllipse()
                Case 18
                    setEraser()
                Case 20
                    DrawFinePen()
                Case 21
            End Select
            mbAdded = True
        End If
    End Sub

    ''' <summary>
    ''' Clears Checked on every top-level button and menu item except the sender, and descends into
    ''' drop-down buttons. Top-level menu items are unchecked, but their children are not visited.
    ''' When the sender is an annotation, nothing is excluded and the copy reset is skipped.
    ''' </summary>
    Private Sub uncheckToolStripItems(ByVal sender As Object)
        For Each item In tsMain.Items
            If item IsNot sender Then
                Select Case True
                    Case TypeOf (item) Is Windows.Forms.ToolStripButton
                        CType(item, Windows.Forms.ToolStripButton).Checked = False
                    Case TypeOf (item) Is Windows.Forms.ToolStripMenuItem
                        CType(item, Windows.Forms.ToolStripMenuItem).Checked = False
                    Case TypeOf (item) Is Windows.Forms.ToolStripDropDownButton
                        uncheckSubButtons(CType(item, Windows.Forms.ToolStripDropDownButton), sender)
                End Select
            End If
        Next
        If TypeOf (sender) Is ToolStripItem Then
            ' Any toolbar click except the copy button discards the copied annotation and disables
            ' copy.
            If CType(sender, ToolStripItem).Name <> "tsbCopy" Then
                resetCopy(False)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Works together with uncheckSubButtons to walk nested drop-downs of any depth. Items are
    ''' compared by reference, so the clicked item keeps its check wherever it sits.
    ''' </summary>
    Private Sub uncheckSubMenu(ByVal tsm As ToolStripMenuItem, ByVal sender As Object)
        For Each item In tsm.DropDownItems
            If item IsNot sender Then
                Select Case True
                    Case TypeOf (item) Is Windows.Forms.ToolStripButton
                        CType(item, Windows.Forms.ToolStripButton).Checked = False
                    Case TypeOf (item) Is Windows.Forms.ToolStripMenuItem
                        CType(item, Windows.Forms.ToolStripMenuItem).Checked = False
                        If CType(item, Windows.Forms.ToolStripMenuItem).DropDownItems.Count > 0 Then
                            uncheckSubMenu(CType(item, Windows.Forms.ToolStripMenuItem), sender)
                        End If
                    Case TypeOf (item) Is Windows.Forms.ToolStripDropDownButton
                        uncheckSubButtons(CType(item, Windows.Forms.ToolStripDropDownButton), sender)
                End Select
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same walk as uncheckSubMenu, started from a drop-down button.
    ''' </summary>
    Private Sub uncheckSubButtons(ByVal ddbutton As ToolStripDropDownButton, ByVal sender As Object)

        For Each item In ddbutton.DropDownItems
            If item IsNot sender Then
                Select Case True
                    Case TypeOf (item) Is Windows.Forms.ToolStripButton
                        CType(item, Windows.Forms.ToolStripButton).Checked = False
                    Case TypeOf (item) Is Windows.Forms.ToolStripMenuItem
                        CType(item, Windows.Forms.ToolStripMenuItem).Checked = False
                        If CType(item, Windows.Forms.ToolStripMenuItem).DropDownItems.Count > 0 Then
                            uncheckSubMenu(CType(item, Windows.Forms.ToolStripMenuItem), sender)
                        End If
                    Case TypeOf (item) Is Windows.Forms.ToolStripDropDownButton
                        uncheckSubButtons(CType(item, Windows.Forms.ToolStripDropDownButton), sender)
                End Select
            End If
        Next
    End Sub

    ''' <summary>
    ''' The on-screen keyboard opens only when the keyboard menu option is checked.
    ''' </summary>
    Private Sub picviewer_AnnotationStartEditingText(ByVal AnnotationIdx As Integer) Handles thispicviewer.AnnotationStartEditingText
        mbTextEditing = True
        If tsmKeyboard.Checked Then
            OpenKeyboard()
        End If
    End Sub

    ''' <summary>
    ''' The keyboard is closed on every edit end, whether or not it was opened.
    ''' </summary>
    Private Sub picviewer_AnnotationEndEditingText(ByVal AnnotationIdx As Integer) Handles thispicviewer.AnnotationEndEditingText
        mbTextEditing = False
        mbAdded = True
        CloseKeyboard()
    End Sub

    ''' <summary>
    ''' The grid is refreshed so it shows the annotation's new values after a move.
    ''' </summary>
    Private Sub picViewer_AnnotationMoved(ByVal AnnotationIdx As Integer) Handles thispicviewer.AnnotationMoved
        PropertyGrid1.Refresh()
        mbAdded = True
    End Sub

    Private Sub picViewer_AnnotationResized(ByVal AnnotationIdx As Integer) Handles thispicviewer.AnnotationResized

        PropertyGrid1.Refresh()
        mbAdded = True
    End Sub

    Private Sub picViewer_AnnotationRotated(ByVal AnnotationIdx As Integer) Handles thispicviewer.AnnotationRotated
        PropertyGrid1.Refresh()
        mbAdded = True
    End Sub
    Private Sub clearfields()
        tbLinkText.Text = ""
        tbLink.Text = ""
    End Sub
    ''' <summary>
    ''' Selections are ignored while mbStopAnnot is set. Otherwise selecting loads the annotation
    ''' and enables copy.
    ''' </summary>
    Private Sub picViewer_AnnotationSelected1(ByVal AnnotationIdx As Integer) Handles thispicviewer.AnnotationSelected
        If mbStopAnnot = False Then
            SelectAnnot(AnnotationIdx)
            resetCopy(True)
        End If
    End Sub
    ''' <summary>
    ''' Discards any copied annotation XML and clears the copied flag. The argument sets whether
    ''' copy is enabled, and the copy button is always left unchecked.
    ''' </summary>
    Private Sub resetCopy(ByVal bVal As Boolean)
        mbCopied = False
        strannotxml = ""
        tsbCopy.Enabled = bVal
        tsbCopy.CheckState = System.Windows.Forms.CheckState.Unchecked
    End Sub


End Class
