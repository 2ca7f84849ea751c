' Holds the editing settings for one GdPicture annotation and copies the text parts of them into
' the live annotation object. setInitAttr takes an annotation type and sets which attributes may
' be offered for it: pen width, stroke and fill colour, text, link, arrow head, rotation, opacity
' and transparency. It also resets opacity and seeds starting text. The other properties store
' chosen values. curAnnot must be assigned before hasAnnotText, setText or setLinkText can act,
' and those three read the type from curAnnot itself, not from AnnotType.
Imports GdPicture14
''' <summary>
''' The has-flags come from setInitAttr per type; the value properties such as PenWidth are plain
''' storage and are not checked against those flags here.
''' </summary>
Public Class PageAnnotation
    ''' <summary>
    ''' Live annotation that hasAnnotText, setText and setLinkText work on; while it is Nothing they
    ''' return False or do nothing.
    ''' </summary>
    Public curAnnot As Annotations.Annotation
    Private pPenWidth As Single
    Private pStrokingColour As Drawing.Color
    Private pFillColour As Drawing.Color
    Private pOpacity As Single
    Private pAnnotText As String
    ''' <summary>
    ''' Defaults for the link description and target; setInitAttr restores both every time it is
    ''' called with the link type.
    ''' </summary>
    Private pLinkDesc As String = "VeldaRa Website"
    Private pLinkText As String = "https://ralrator.com"
    Private phasWidth As Boolean
    Private phasSColour As Boolean
    Private phasFillColour As Boolean
    Private pHasText As Boolean
    ''' <summary>
    ''' Starts False and is set True in setInitAttr only for the text type.
    ''' </summary>
    Private pHasTrans As Boolean = False
    Private pHasLink As Boolean
    Private phasRotate As Boolean
    Private phasOpacity As Boolean
    Private phasArrow As Boolean
    Private pArrowFilled As Boolean
    ''' <summary>
    ''' Reset to False by every listed case in setInitAttr, while hasRotate says whether rotation is
    ''' offered at all.
    ''' </summary>
    Private pRotateOn As Boolean
    Private pRadiusFact As Single
    Private pimage As Bitmap
    Private pmyFont As Font
    Private pArrowWidth As Single
    Private pArrowHeight As Single

    Private pAnnotType As Annotations.Annotation.GdPictureAnnotationType
    Private pTag As String
    Public Property aTag As String
        Get
            Return pTag
        End Get
        Set(value As String)
            pTag = value
        End Set
    End Property

    Public Property hasTransparency As Boolean
        Get
            Return pHasTrans
        End Get
        Set(value As Boolean)
            pHasTrans = value
        End Set
    End Property

    Public Property ArrowWidth As Single
        Get
            Return pArrowWidth
        End Get
        Set(value As Single)
            pArrowWidth = value
        End Set
    End Property
    Public Property ArrowHeight As Single
        Get
            Return pArrowHeight
        End Get
        Set(value As Single)
            pArrowHeight = value
        End Set
    End Property
    Public Property myFont As Font
        Get
            Return pmyFont
        End Get
        Set(value As Font)
            pmyFont = value
        End Set
    End Property

    Public Property AnnotType As Annotations.Annotation.GdPictureAnnotationType
        Get
            Return pAnnotType
        End Get
        Set(value As Annotations.Annotation.GdPictureAnnotationType)
            pAnnotType = value
        End Set
    End Property
    Public Property RadiusFactr As Single
        Get
            Return pRadiusFact
        End Get
        Set(value As Single)
            pRadiusFact = value
        End Set
    End Property
    Public Property rotateOn As Boolean
        Get
            Return pRotateOn
        End Get
        Set(value As Boolean)
            pRotateOn = value
        End Set
    End Property
    Public Property ArrowFilled As Boolean
        Get
            Return pArrowFilled
        End Get
        Set(value As Boolean)
            pArrowFilled = value
        End Set
    End Property
    Public Property Opacity As Single
        Get
            Return pOpacity
        End Get
        Set(value As Single)
            pOpacity = value
        End Set
    End Property
    ''' <summary>
    ''' Reports phasArrow, which setInitAttr sets True only for the arrow type.
    ''' </summary>
    Public Property hasArrowHead As Boolean
        Get
            Return phasArrow
        End Get
        Set(value As Boolean)
            phasArrow = False
        End Set
    End Property

    Public Property hasRotate As Boolean
        Get
            Return phasRotate
        End Get
        Set(value As Boolean)
            phasRotate = value
        End Set
    End Property

    Public Property hasOpacity As Boolean
        Get
            Return phasOpacity
        End Get
        Set(value As Boolean)
            phasOpacity = value
        End Set
    End Property

    Public Property annImage As Bitmap
        Get
            Return pimage
        End Get
        Set(value As Bitmap)
            pimage = value
        End Set
    End Property

    Public Property hasLink As Boolean
        Get
            Return pHasLink
        End Get
        Set(value As Boolean)
            pHasLink = value
        End Set
    End Property

    Public Property hasWidth As Boolean
        Get
            Return phasWidth
        End Get
        Set(value As Boolean)
            phasWidth = value
        End Set
    End Property
    Public Property hasSColour As Boolean
        Get
            Return phasSColour
        End Get
        Set(value As Boolean)
            phasSColour = value
        End Set
    End Property

    Public Property hasFillColour As Boolean
        Get
            Return phasFillColour
        End Get
        Set(value As Boolean)
            phasFillColour = value
        End Set
    End Property
    Public Property hasText As Boolean
        Get
            Return pHasText
        End Get
        Set(value As Boolean)
            pHasText = value
        End Set
    End Property
    Public Property PenWidth As Single
        Get
            Return pPenWidth
        End Get
        Set(value As Single)
            pPenWidth = value
        End Set
    End Property
    Public Property StrokingColour As Drawing.Color
        Get
            Return pStrokingColour
        End Get
        Set(value As Drawing.Color)
            pStrokingColour = value
        End Set
    End Property
    Public Property FillColour As Drawing.Color
        Get
            Return pFillColour
        End Get
        Set(value As Drawing.Color)
            pFillColour = value
        End Set
    End Property
    Public Property AnnotText As String
        Get
            Return pAnnotText
        End Get
        Set(value As String)
            pAnnotText = value
        End Set
    End Property

    Public Property LinkDesc As String
        Get
            Return pLinkDesc
        End Get
        Set(value As String)
            pLinkDesc = value
        End Set

    End Property
    Public Property LinkText As String
        Get
            Return pLinkText
        End Get
        Set(value As String)
            pLinkText = value
        End Set
    End Property


    ''' <summary>
    ''' Sets AnnotType and the capability flags for a new annotation of the given type. Each listed
    ''' case assigns every flag it owns, so the result does not depend on earlier calls. A type with
    ''' no case keeps the flags from the previous call, and only the type and opacity change.
    ''' </summary>
    Public Sub setInitAttr(thisannotType As Annotations.Annotation.GdPictureAnnotationType)
        pAnnotType = thisannotType
        ' Opacity returns to fully opaque for every type, including those whose hasOpacity ends up
        ' False.
        pOpacity = 1.0
        Try
            Select Case pAnnotType
                ' A line offers fill colour and rotation, but not pen width or stroke colour.
                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationLine
                    phasWidth = False
                    phasSColour = False
                    phasFillColour = True
                    pHasText = False
                    pHasLink = False
                    phasArrow = False
                    phasRotate = True
                    pRotateOn = False
                    phasOpacity = False
                    pHasTrans = False


                ' A comment offers stroke colour and rotation only.
                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationComment
                    phasWidth = False
                    phasSColour = True
                    phasFillColour = False
                    pHasText = False
                    pHasLink = False
                    phasArrow = False
                    phasRotate = True
                    pRotateOn = False
                    phasOpacity = False
                    pHasTrans = False


                ' Closed shapes offer both colours, rotation and opacity, but no pen width.
                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationEllipse,
                    Annotations.Annotation.GdPictureAnnotationType.AnnotationRectangle
                    phasWidth = False
                    phasSColour = True
                    phasFillColour = True
                    pHasText = False
                    pHasLink = False
                    phasArrow = False
                    phasRotate = True
                    pRotateOn = False
                    phasOpacity = True
                    pHasTrans = False

                ' The text box is the one type given transparency, and its placeholder text makes
                ' hasAnnotText True for it straight away.
                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationText
                    phasWidth = False
                    phasSColour = True
                    phasFillColour = True
                    pHasText = True
                    pHasLink = False
                    pAnnotText = "Double-click to type"
                    phasArrow = False
                    phasRotate = True
                    pRotateOn = False
                    phasOpacity = True
                    pHasTrans = True

                ' A sticky note offers text only, with no rotation, and gets the same placeholder
                ' text.
                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationStickyNote
                    phasWidth = False
                    phasSColour = False
                    phasFillColour = False
                    pHasText = True
                    pHasLink = False
                    pAnnotText = "Double-click to type"
                    phasArrow = False
                    phasRotate = False
                    pRotateOn = False
                    phasOpacity = False
                    pHasTrans = False

                ' Freehand and highlighter strokes offer pen width, stroke colour, rotation and
                ' opacity, but no fill.
                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationFreehand,
                    Annotations.Annotation.GdPictureAnnotationType.AnnotationHighlighter
                    phasWidth = True
                    phasSColour = True
                    phasFillColour = False
                    pHasText = False
                    pHasLink = False
                    phasArrow = False
                    phasRotate = True
                    pRotateOn = False
                    phasOpacity = True
                    pHasTrans = False

                ' Same settings as freehand, plus the arrow-head flag.
                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationArrow
                    phasWidth = True
                    phasSColour = True
                    phasFillColour = False
                    pHasText = False
                    pHasLink = False
                    phasArrow = True
                    phasRotate = True
                    pRotateOn = False
                    phasOpacity = True
                    pHasTrans = False

                ' Free shapes share the freehand settings, with no fill and no arrow head.
                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationFreeEllipse,
                        Annotations.Annotation.GdPictureAnnotationType.AnnotationFreeRectangle
                    phasWidth = True
                    phasSColour = True
                    phasFillColour = False
                    pHasText = False
                    pHasLink = False
                    phasArrow = False
                    phasRotate = True
                    pRotateOn = False
                    phasOpacity = True
                    pHasTrans = False

                ' Links offer only the link fields and rotation; the description and target are
                ' reset to the field defaults, which discards earlier edits.
                Case Annotations.Annotation.GdPictureAnnotationType.AnnotationLink
                    phasWidth = False
                    phasSColour = False
                    phasFillColour = False
                    pHasText = False
                    pHasLink = True
                    pLinkDesc = "VeldaRa Website"
                    pLinkText = "https://ralrator.com"
                    phasArrow = False
                    phasRotate = True
                    pRotateOn = False
                    phasOpacity = False
                    pHasTrans = False

            End Select
        Catch
            ' On an exception, the width, colour, link, arrow, rotation, opacity and transparency
            ' flags are switched off.
            phasWidth = False
            phasSColour = False
            phasFillColour = False
            phasWidth = False
            pHasLink = False
            phasArrow = False
            phasRotate = False
            pRotateOn = False
            phasOpacity = False
            pHasTrans = False
        End Try
    End Sub

    ''' <summary>
    ''' Checks that curAnnot has the content its own type needs: text and sticky notes need a
    ''' non-empty pAnnotText, links need both a description and a target, and any other type passes.
    ''' VB's = treats Nothing as equal to "", so an unset string also fails. With no curAnnot, or if
    ''' reading its type throws, the answer is False.
    ''' </summary>
    Public Function hasAnnotText() As Boolean
        If curAnnot Is Nothing Then
            Return False
        Else
            Try
                Dim annotTyp As Annotations.Annotation.GdPictureAnnotationType = curAnnot.GetAnnotationType()
                Select Case annotTyp
                    Case Annotations.Annotation.GdPictureAnnotationType.AnnotationText,
                         Annotations.Annotation.GdPictureAnnotationType.AnnotationStickyNote
                        If pAnnotText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Case Annotations.Annotation.GdPictureAnnotationType.AnnotationLink
                        ' An empty part on either side fails; for example, a filled description
                        ' with an empty target returns False.
                        If pLinkDesc = "" Or pLinkText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Case Else
                        Return True
                End Select
            Catch ex As Exception
                Return False
            End Try
        End If
    End Function

    ''' <summary>
    ''' Copies pAnnotText into curAnnot when it is a text or sticky-note annotation. Each cast is
    ''' chosen by the reported type, and any exception is swallowed, leaving the annotation as it
    ''' was.
    ''' </summary>
    Public Sub setText()
        ' if a text annotation then enter the text
        If curAnnot IsNot Nothing Then
            Try
                Select Case curAnnot.GetAnnotationType()
                    Case Annotations.Annotation.GdPictureAnnotationType.AnnotationText
                        DirectCast(curAnnot, Annotations.AnnotationText).Text = pAnnotText
                    Case Annotations.Annotation.GdPictureAnnotationType.AnnotationStickyNote
                        DirectCast(curAnnot, Annotations.AnnotationStickyNote).Text = pAnnotText
                End Select
            Catch ex As Exception

            End Try


        End If
    End Sub

    ''' <summary>
    ''' Writes pLinkDesc into Text and pLinkText into Link of a link annotation; other types are
    ''' left untouched and errors are ignored.
    ''' </summary>
    Public Sub setLinkText()
        ' if a link annotation then enter the link text
        If curAnnot IsNot Nothing Then
            Try
                Dim annotTyp As Annotations.Annotation.GdPictureAnnotationType = curAnnot.GetAnnotationType()
                If annotTyp = Annotations.Annotation.GdPictureAnnotationType.AnnotationLink Then
                    DirectCast(curAnnot, Annotations.AnnotationLink).Text = pLinkDesc
                    DirectCast(curAnnot, Annotations.AnnotationLink).Link = pLinkText
                End If
            Catch ex As Exception

            End Try


        End If

    End Sub

End Class
