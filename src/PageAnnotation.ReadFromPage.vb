Imports GdPicture14

Partial Public Class PageAnnotation

    ''' <summary>
    ''' Loads this object from curAnnot, an annotation already on the page: the option flags of
    ''' its type (through setInitAttr), then the values it holds, so that the property panel shows
    ''' them. Values an annotation class does not have keep what setInitAttr left.
    ''' </summary>
    Public Sub getAttr()
        If curAnnot Is Nothing Then Exit Sub
        Try
            setInitAttr(curAnnot.GetAnnotationType())
            pTag = curAnnot.Tag
            pRotateOn = curAnnot.CanRotate
        Catch ex As Exception
        End Try
        Try
            Select Case pAnnotType
                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationText
                    With DirectCast(curAnnot, Annotations.AnnotationText)
                        pAnnotText = .Text
                        pFillColour = .FillColor
                        pmyFont = New Font(.FontName, .FontSize, .FontStyle)
                    End With
                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationStickyNote
                    With DirectCast(curAnnot, Annotations.AnnotationStickyNote)
                        pAnnotText = .Text
                        pmyFont = New Font(.FontName, .FontSize, .FontStyle)
                    End With
                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationLink
                    pLinkDesc = DirectCast(curAnnot, Annotations.AnnotationLink).Text
                    pLinkText = DirectCast(curAnnot, Annotations.AnnotationLink).Link
                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationRectangle
                    pFillColour = DirectCast(curAnnot, Annotations.AnnotationRectangle).FillColor
                    pRadiusFact = DirectCast(curAnnot, Annotations.AnnotationRectangle).RadiusFactor
                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationEllipse
                    pFillColour = DirectCast(curAnnot, Annotations.AnnotationEllipse).FillColor
                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationRectangleHighlighter
                    pFillColour = DirectCast(curAnnot, Annotations.AnnotationRectangleHighlighter).FillColor
                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationLineArrow
                    With DirectCast(curAnnot, Annotations.AnnotationLineArrow)
                        pArrowWidth = .ArrowWidth
                        pArrowHeight = .ArrowHeight
                        pArrowFilled = .ArrowFilled
                    End With
            End Select
        Catch ex As Exception
        End Try
        ' The panel shows a font for every text type, so one is always set.
        If pHasText And pmyFont Is Nothing Then pmyFont = New Font(FontFamily.GenericSansSerif, 12)
        ' Pen colour, width and opacity are read by name, as not every class has each of them;
        ' the text annotation's pen colour is the colour of its text.
        If pAnnotType = Annotations.Annotation.GdPictureAnnotationType.AnnotationText Then
            getAnnotMember("ForeColor", pStrokingColour)
        Else
            getAnnotMember("StrokeColor", pStrokingColour)
        End If
        getAnnotMember("BorderWidth", pPenWidth)
        getAnnotMember("Opacity", pOpacity)
    End Sub

    Private Sub getAnnotMember(Of T)(ByVal strMember As String, ByRef value As T)
        Try
            value = CType(CallByName(curAnnot, strMember, CallType.Get), T)
        Catch ex As Exception
        End Try
    End Sub

End Class
