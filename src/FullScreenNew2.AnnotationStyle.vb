' Turns pen colour, line width and opacity changes from the side panel into changes on the
' annotation selected in the viewer. Each value is also kept as the default for that annotation's
' tool. Each path reads the selected index, refreshes curAnnotation.curAnnot from it and switches
' on the annotation type to store the default. It then writes the property by name through
' setAnnotMember, refreshes PropertyGrid1 and sets mbAdded. While mbFirst is True, the selected
' annotation is left untouched.
Imports GdPicture14
Imports GdPicture14.Annotations

Partial Public Class FullScreenNew2
    Inherits System.Windows.Forms.Form

#Region "Annotation pen colour, line width and opacity"

    ''' <summary>
    ''' Pen colour from a colour dialog. Like chgFillColour, the button and m_StrokingColor always
    ''' change; with an annotation selected it is recoloured, and the colour becomes the default of
    ''' its tool (the pen and highlighter colours are also kept for the user).
    ''' </summary>
    Private Sub chgStrokeColour()
        ' The pending interactive add is dropped before the dialog opens, so it is lost even if
        ' the dialog is then cancelled.
        If mbKeepDrawing = False Then
            thispicviewer.CancelLastAnnotInteractiveAdd()
        End If
        Dim cldlg As New ColorDialog
        If cldlg.ShowDialog = DialogResult.OK Then
            m_StrokingColor = cldlg.Color
            btStrokingColor.BackColor = m_StrokingColor
            ' When mbFirst is True, only the swatch and m_StrokingColor change and the selected
            ' annotation keeps its colour.
            If mbFirst = False Then
                If curAnnotation IsNot Nothing And picviewer IsNot Nothing Then
                    Dim annotId As Integer = thispicviewer.GetSelectedAnnotationIdx()
                    ' With no selection the index is negative and nothing past the swatch changes.
                    If annotId >= 0 Then
                        curAnnotation.StrokingColour = m_StrokingColor
                        ' curAnnot is read again from the current selection, so the change goes to
                        ' whatever is selected now rather than an annotation stored earlier.
                        curAnnotation.curAnnot = thispicviewer.GetAnnotationFromIdx(annotId)
                        ' A failure in the type switch or the setter is swallowed, and the grid
                        ' refresh and mbAdded still follow.
                        Try
                            Select Case curAnnotation.curAnnot.GetAnnotationType()
                                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationFreeHand
                                    pPencolour = m_StrokingColor
                                    ' Only the freehand pen and highlighter colours are also
                                    ' stored on CurrentUser; line, shape and text colours stay in
                                    ' form fields.
                                    CurrentUser.PenColour = m_StrokingColor
                                    CurrentUser.savePencilColour()
                                    setAnnotMember("StrokeColor", m_StrokingColor)
                                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationTypeFreeHandHighlighter
                                    pHighlightColour = m_StrokingColor
                                    CurrentUser.HighlightColour = m_StrokingColor
                                    CurrentUser.saveHighlightColour()
                                    setAnnotMember("StrokeColor", m_StrokingColor)
                                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationTypeLine,
                                     Annotations.Annotation.GdPictureAnnotationType.AnnotationTypeLineArrow,
                                     Annotations.Annotation.GdPictureAnnotationType.AnnotationTypeConnectedLines
                                    plineColour = m_StrokingColor
                                    setAnnotMember("StrokeColor", m_StrokingColor)
                                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationTypeRectangle,
                                     Annotations.Annotation.GdPictureAnnotationType.AnnotationTypeEllipse
                                    pShapeOutlineColour = m_StrokingColor
                                    setAnnotMember("StrokeColor", m_StrokingColor)
                                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationTypeText
                                    ' A text annotation's pen colour is the colour of its text.
                                    pTextForeColour = m_StrokingColor
                                    setAnnotMember("ForeColor", m_StrokingColor)
                                ' Any other type is recoloured but no tool default is updated.
                                Case Else
                                    setAnnotMember("StrokeColor", m_StrokingColor)
                            End Select
                        Catch ex As Exception
                        End Try
                        PropertyGrid1.Refresh()
                        ' mbAdded is set even when the property write failed inside the Try.
                        mbAdded = True
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike chgStrokeColour, the pending add is cancelled only when mbFirst is False, so loading
    ''' the control from an annotation leaves a drawing in progress.
    ''' </summary>
    Private Sub nupLineWidth_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nupLineWidth.ValueChanged

        Try
            If mbFirst = False Then
                If mbKeepDrawing = False Then
                    thispicviewer.CancelLastAnnotInteractiveAdd()
                End If
                If curAnnotation IsNot Nothing And picviewer IsNot Nothing Then
                    Dim annotId As Integer = thispicviewer.GetSelectedAnnotationIdx()
                    If annotId >= 0 Then
                        ' The width is kept on curAnnotation and becomes the default of the
                        ' selected annotation's tool.
                        curAnnotation.PenWidth = Convert.ToSingle(nupLineWidth.Value)
                        curAnnotation.curAnnot = thispicviewer.GetAnnotationFromIdx(annotId)
                        Try
                            ' The width is read back from curAnnotation.PenWidth, so each case
                            ' stores the same Single that was just converted.
                            Select Case curAnnotation.curAnnot.GetAnnotationType()
                                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationFreeHand
                                    fhLineWidth = curAnnotation.PenWidth
                                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationTypeFreeHandHighlighter
                                    fhHLLineWidth = curAnnotation.PenWidth
                                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationTypeLine,
                                     Annotations.Annotation.GdPictureAnnotationType.AnnotationTypeLineArrow,
                                     Annotations.Annotation.GdPictureAnnotationType.AnnotationTypeConnectedLines
                                    ' Rectangles and ellipses keep no width default here, though
                                    ' BorderWidth is still written to them below.
                                    lnLineWidth = curAnnotation.PenWidth
                            End Select
                            ' BorderWidth is written for every type after the Select, not only for
                            ' the types with a case.
                            setAnnotMember("BorderWidth", curAnnotation.PenWidth)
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
    ''' The track bar works in tenths: a value of 7 is an opacity of 0.7.
    ''' </summary>
    Private Sub tbOpacity_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbOpacity.ValueChanged

        Try
            ' The label updates even while mbFirst is True, e.g. a value of 7 shows "0.7".
            lblOpacity.Text = (tbOpacity.Value / 10).ToString
            If mbFirst = False Then
                If mbKeepDrawing = False Then
                    thispicviewer.CancelLastAnnotInteractiveAdd()
                End If
                If curAnnotation IsNot Nothing And picviewer IsNot Nothing Then
                    Dim annotId As Integer = thispicviewer.GetSelectedAnnotationIdx()
                    If annotId >= 0 Then
                        ' The division gives a Double, which is narrowed to Single for
                        ' curAnnotation.Opacity.
                        curAnnotation.Opacity = Convert.ToSingle(tbOpacity.Value / 10)
                        curAnnotation.curAnnot = thispicviewer.GetAnnotationFromIdx(annotId)
                        Try
                            ' The freehand highlighter has no case here, so its opacity is applied
                            ' at the end but not remembered as a default.
                            Select Case curAnnotation.curAnnot.GetAnnotationType()
                                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationFreeHand
                                    pfhOpacity = curAnnotation.Opacity
                                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationTypeLine,
                                     Annotations.Annotation.GdPictureAnnotationType.AnnotationTypeLineArrow,
                                     Annotations.Annotation.GdPictureAnnotationType.AnnotationTypeConnectedLines
                                    pLineOpacity = curAnnotation.Opacity
                                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationTypeRectangle,
                                     Annotations.Annotation.GdPictureAnnotationType.AnnotationTypeEllipse
                                    pShapeOpacity = curAnnotation.Opacity
                                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationTypeText
                                    pTextOpacity = curAnnotation.Opacity
                            End Select
                            ' Opacity is written for every type, including those without a case
                            ' above.
                            setAnnotMember("Opacity", curAnnotation.Opacity)
                        Catch ex As Exception

                        End Try
                        ' The grid is refreshed even if the opacity write failed, so it shows
                        ' whatever value the annotation now holds.
                        PropertyGrid1.Refresh()
                        mbAdded = True
                    End If
                End If
            End If
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Sets a drawing property (StrokeColor, ForeColor, BorderWidth, Opacity) of the selected
    ''' annotation by name, as not every annotation class has each one; a class without it keeps
    ''' its look.
    ''' </summary>
    Private Sub setAnnotMember(ByVal strMember As String, ByVal value As Object)
        Try
            ' CallType.Let assigns the named property late-bound. A missing member or a value that
            ' cannot be converted ends in the empty Catch, leaving the annotation as it was.
            CallByName(curAnnotation.curAnnot, strMember, CallType.Let, value)
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class
