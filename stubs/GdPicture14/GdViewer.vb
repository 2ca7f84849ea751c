' Stand-in for GdPicture14's GdViewer control, which can't be had here: a UserControl that paints
' the page it is given (an image file, a Bitmap, an image of the shared store or a PDF page
' rendered by poppler-utils), zooms, pans, selects a rectangle, and holds the page's annotations:
' added by the user, selected, moved, resized, text edited, saved, loaded and burnt in.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports GdPicture14.Annotations

Namespace GdPicture14

    Public Class GdViewer
        Inherits UserControl

        Public Event AnnotationAddedByUser(ByVal AnnotationIdx As Integer)
        Public Event AnnotationStartEditingText(ByVal AnnotationIdx As Integer)
        Public Event AnnotationEndEditingText(ByVal AnnotationIdx As Integer)
        Public Event AnnotationMoved(ByVal AnnotationIdx As Integer)
        Public Event AnnotationResized(ByVal AnnotationIdx As Integer)
        ''' <summary>
        ''' Never raised in this stub, because it draws no rotate handle, whereas GdPicture lets the
        ''' user turn annotations.
        ''' </summary>
        Public Event AnnotationRotated(ByVal AnnotationIdx As Integer)
        Public Event AnnotationSelected(ByVal AnnotationIdx As Integer)
        Public Event AnnotationClicked(ByVal AnnotationIdx As Integer)
        Public Event DocumentClosed()
        Public Event PageDisplayed()
        Public Event RectEditedByUser()

        ' PDF pages are shown rendered at this resolution.
        Private Const PdfDpi As Single = 96

        Private Enum DragKind
            None
            Adding
            Moving
            Resizing
            Panning
            Rect
            Magnify
        End Enum

        Private Enum Gesture
            Box
            Line
            Path
        End Enum

        ' The document: one of an image of the store, a bitmap of the viewer's own, or a PDF.
        Private mImageId As Integer
        Private mOwnBitmap As Bitmap
        Private mPdf As GdPicturePDF
        Private mPdfBitmap As Bitmap
        Private mPage As Integer
        Private mPageCount As Integer
        Private mStat As GdPictureStatus = GdPictureStatus.OK

        Private mZoomMode As ViewerZoomMode = ViewerZoomMode.ZoomModeFitToViewer
        Private mZoom As Double = 1
        Private mScroll As PointF

        Private ReadOnly mAnnots As New List(Of Annotation)
        Private mSelected As Integer = -1
        Private mEditorMode As Boolean
        Private mPending As Annotation
        Private mPendingGesture As Gesture
        Private mPathInches As New List(Of PointF)
        Private mEditBox As TextBox
        Private mEditIdx As Integer = -1

        Private mRect As Rectangle
        Private mDrag As DragKind
        Private mMoved As Boolean
        Private mDownDoc As PointF
        Private mLastDoc As PointF
        Private mLastClient As Point
        Private mMouseDoc As PointF

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
        End Sub

#Region "Settings the program sets (kept, most have no further effect here)"
        Public Property MouseMode As ViewerMouseMode = ViewerMouseMode.MouseModeDefault
        Public Property MouseWheelMode As ViewerMouseWheelMode = ViewerMouseWheelMode.MouseWheelModeVerticalScroll
        Public Property DocumentAlignment As ViewerDocumentAlignment = ViewerDocumentAlignment.DocumentAlignmentMiddleCenter
        Public Property DocumentPosition As ViewerDocumentPosition
        Public Property ZoomStep As Integer = 25
        Public Property RectBorderColor As Color = Color.Red
        Public Property RectBorderSize As Integer = 1
        Public Property RectIsEditable As Boolean = True
        Public Property MagnifierWidth As Integer = 200
        Public Property MagnifierHeight As Integer = 200
        Public Property MagnifierZoomX As Single = 2
        Public Property MagnifierZoomY As Single = 2
        Public Property AnnotationSelectionLineColor As Color = Color.Red
        Public Property AnnotationResizeRotateHandlesColor As Color = Color.Black
        Public Property AnnotationResizeRotateHandlesScale As Single = 1
        Public Property AnnotationDropShadow As Boolean
        Public Property AnnotationEnableMultiSelect As Boolean
        Public Property AllowDropFile As Boolean
        Public Property AnimateGIF As Boolean
        Public Property ClipAnnotsToPageBounds As Boolean = True
        Public Property ClipRegionsToPageBounds As Boolean = True
        Public Property ContinuousViewMode As Boolean
        Public Property DisplayQuality As DisplayQuality
        Public Property DisplayQualityAuto As Boolean
        Public Property DrawPageBorders As Boolean
        Public Property EnableDeferredPainting As Boolean
        Public Property EnabledProgressBar As Boolean
        Public Property EnableICM As Boolean
        Public Property EnableMenu As Boolean
        Public Property EnableMouseWheel As Boolean = True
        Public Property EnableTextSelection As Boolean
        Public Property ForceScrollBars As Boolean
        Public Property ForceTemporaryMode As Boolean
        Public Property Gamma As Single = 1
        Public Property HQAnnotationRendering As Boolean = True
        Public Property IgnoreDocumentResolution As Boolean
        Public Property KeepDocumentPosition As Boolean
        Public Property LockViewer As Boolean
        Public Property MouseButtonForMouseMode As MouseButton
        Public Property PageBordersColor As Color = Color.Black
        Public Property PageBordersPenSize As Integer
        Public Property PageDisplayMode As PageDisplayMode
        Public Property PdfDisplayFormField As Boolean
        Public Property PdfEnableFileLinks As Boolean
        Public Property PdfEnableLinks As Boolean
        Public Property PdfIncreaseTextContrast As Boolean
        Public Property PdfShowDialogForPassword As Boolean
        Public Property PdfShowOpenFileDialogForDecryption As Boolean
        Public Property PdfVerifyDigitalCertificates As Boolean
        Public Property PreserveViewRotation As Boolean
        Public Property RegionsAreEditable As Boolean
        Public Property RenderGdPictureAnnots As Boolean = True
        Public Property ScrollBars As Boolean
        Public Property ScrollLargeChange As Short = 50
        Public Property ScrollSmallChange As Short = 1
        Public Property SilentMode As Boolean
        Public Property ViewRotation As RotateFlipType
        Public Property ZoomCenterAtMousePosition As Boolean
#End Region

#Region "Document"
        Private Function PageBitmap() As Bitmap
            If mPdf IsNot Nothing Then Return mPdfBitmap
            If mImageId <> 0 Then Return ImageStore.GetImage(mImageId)
            Return mOwnBitmap
        End Function

        Private Sub ResetDocument()
            EndTextEdit()
            If mOwnBitmap IsNot Nothing Then mOwnBitmap.Dispose()
            If mPdfBitmap IsNot Nothing Then mPdfBitmap.Dispose()
            mOwnBitmap = Nothing : mPdfBitmap = Nothing : mPdf = Nothing : mImageId = 0
            mPage = 0 : mPageCount = 0
            mAnnots.Clear() : mSelected = -1 : mPending = Nothing
            mRect = Rectangle.Empty : mScroll = PointF.Empty : mDrag = DragKind.None
        End Sub

        Private Function Shown(ByVal status As GdPictureStatus) As GdPictureStatus
            mStat = status
            Invalidate()
            If status = GdPictureStatus.OK Then RaiseEvent PageDisplayed()
            Return status
        End Function

        ''' <summary>Shows an image of the store. Showing the same image again (after an edit) keeps the annotations.</summary>
        Public Function DisplayFromGdPictureImage(ByVal imageId As Integer) As GdPictureStatus
            If ImageStore.GetImage(imageId) Is Nothing Then mStat = GdPictureStatus.InvalidParameter : Return mStat
            If imageId <> mImageId OrElse mPdf IsNot Nothing OrElse mOwnBitmap IsNot Nothing Then ResetDocument()
            mImageId = imageId : mPage = 1 : mPageCount = 1
            Return Shown(GdPictureStatus.OK)
        End Function

        Public Function DisplayFromFile(ByVal path As String) As GdPictureStatus
            Dim bmp As Bitmap = ImageStore.LoadFile(path)
            If bmp Is Nothing Then mStat = GdPictureStatus.FileNotFound : Return mStat
            ResetDocument()
            ' The page count is fixed at 1, so only the first frame of a multi-page file such as a
            ' TIFF can be shown. GdViewer exposes every page of such a file.
            mOwnBitmap = bmp : mPage = 1 : mPageCount = 1
            Return Shown(GdPictureStatus.OK)
        End Function

        Public Function DisplayFromBitmap(ByVal bmp As Bitmap) As GdPictureStatus
            If bmp Is Nothing Then mStat = GdPictureStatus.InvalidParameter : Return mStat
            ResetDocument()
            mOwnBitmap = ImageStore.Copy32(bmp) : mPage = 1 : mPageCount = 1
            Return Shown(GdPictureStatus.OK)
        End Function

        Public Function DisplayFromGdPicturePDF(ByVal pdf As GdPicturePDF) As GdPictureStatus
            If pdf Is Nothing OrElse pdf.GetPageCount() = 0 Then mStat = GdPictureStatus.InvalidParameter : Return mStat
            ResetDocument()
            mPdf = pdf : mPageCount = pdf.GetPageCount()
            Return ShowPdfPage(1)
        End Function

        Private Function ShowPdfPage(ByVal page As Integer) As GdPictureStatus
            Dim bmp As Bitmap = mPdf.RenderPage(page, PdfDpi)
            If bmp Is Nothing Then mStat = GdPictureStatus.GenericError : Return mStat
            If mPdfBitmap IsNot Nothing Then mPdfBitmap.Dispose()
            mPdfBitmap = bmp : mPage = page
            mRect = Rectangle.Empty : mScroll = PointF.Empty
            Return Shown(GdPictureStatus.OK)
        End Function

        Public Function DisplayPage(ByVal page As Integer) As GdPictureStatus
            If page < 1 OrElse page > mPageCount Then mStat = GdPictureStatus.InvalidParameter : Return mStat
            If mPdf IsNot Nothing Then Return ShowPdfPage(page)
            Return Shown(GdPictureStatus.OK)
        End Function

        Public Function DisplayFirstPage() As GdPictureStatus
            Return DisplayPage(1)
        End Function

        Public Function DisplayLastPage() As GdPictureStatus
            Return DisplayPage(mPageCount)
        End Function

        Public Function DisplayNextPage() As GdPictureStatus
            Return DisplayPage(mPage + 1)
        End Function

        Public Function DisplayPreviousPage() As GdPictureStatus
            Return DisplayPage(mPage - 1)
        End Function

        Public Function CloseDocument() As GdPictureStatus
            Dim had As Boolean = mPageCount > 0
            ResetDocument()
            Invalidate()
            If had Then RaiseEvent DocumentClosed()
            Return GdPictureStatus.OK
        End Function

        Public Function Clear() As GdPictureStatus
            ResetDocument()
            Invalidate()
            Return GdPictureStatus.OK
        End Function

        Public Function ReleaseGdPictureImage(ByVal imageId As Integer) As GdPictureStatus
            Return If(ImageStore.Release(imageId), GdPictureStatus.OK, GdPictureStatus.InvalidParameter)
        End Function

        Public Sub Redraw()
            Invalidate()
        End Sub

        Public Function GetStat() As GdPictureStatus
            Return mStat
        End Function

        Public ReadOnly Property PageCount As Integer
            Get
                Return mPageCount
            End Get
        End Property

        Public ReadOnly Property CurrentPage As Integer
            Get
                Return mPage
            End Get
        End Property

        ''' <summary>Page size in document pixels.</summary>
        Public ReadOnly Property PageWidth As Integer
            Get
                Dim bmp As Bitmap = PageBitmap()
                Return If(bmp Is Nothing, 0, bmp.Width)
            End Get
        End Property

        Public ReadOnly Property PageHeight As Integer
            Get
                Dim bmp As Bitmap = PageBitmap()
                Return If(bmp Is Nothing, 0, bmp.Height)
            End Get
        End Property

        Public ReadOnly Property HorizontalResolution As Single
            Get
                Dim bmp As Bitmap = PageBitmap()
                Return If(bmp Is Nothing, PdfDpi, bmp.HorizontalResolution)
            End Get
        End Property

        Public ReadOnly Property VerticalResolution As Single
            Get
                Dim bmp As Bitmap = PageBitmap()
                Return If(bmp Is Nothing, PdfDpi, bmp.VerticalResolution)
            End Get
        End Property

        Public Function GetDocumentType() As DocumentType
            If mPdf IsNot Nothing Then Return DocumentType.DocumentTypePDF
            Return If(mPageCount > 0, DocumentType.DocumentTypeBitmap, DocumentType.DocumentTypeUnknown)
        End Function

        ''' <summary>PDF page size in points.</summary>
        Public Function PdfGetPageWidth() As Single
            Return If(mPdf Is Nothing, 0, mPdf.PageSize(mPage).Width)
        End Function

        Public Function PdfGetPageHeight() As Single
            Return If(mPdf Is Nothing, 0, mPdf.PageSize(mPage).Height)
        End Function
#End Region

#Region "Zoom and layout"
        Public Property ZoomMode As ViewerZoomMode
            Get
                Return mZoomMode
            End Get
            Set(value As ViewerZoomMode)
                mZoomMode = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Screen pixels per document pixel.</summary>
        Public Property Zoom As Double
            Get
                Return GetScale()
            End Get
            Set(value As Double)
                If value <= 0 Then Return
                mZoom = value
                mZoomMode = ViewerZoomMode.ZoomModeCustom
                Invalidate()
            End Set
        End Property

        Public Sub ZoomIN()
            Zoom = GetScale() * (1 + ZoomStep / 100.0)
        End Sub

        Public Sub ZoomOUT()
            Zoom = GetScale() / (1 + ZoomStep / 100.0)
        End Sub

        Public Sub SetZoom100()
            ZoomMode = ViewerZoomMode.ZoomMode100
        End Sub

        Public Sub SetZoomFitViewer()
            ZoomMode = ViewerZoomMode.ZoomModeFitToViewer
        End Sub

        Private Function GetScale() As Double
            Dim bmp As Bitmap = PageBitmap()
            If bmp Is Nothing OrElse ClientSize.Width <= 0 OrElse ClientSize.Height <= 0 Then Return If(mZoomMode = ViewerZoomMode.ZoomModeCustom, mZoom, 1)
            Dim sw As Double = ClientSize.Width / bmp.Width, sh As Double = ClientSize.Height / bmp.Height
            Select Case mZoomMode
                Case ViewerZoomMode.ZoomModeCustom : Return mZoom
                Case ViewerZoomMode.ZoomMode100 : Return 1
                Case ViewerZoomMode.ZoomModeWidthViewer : Return sw
                Case ViewerZoomMode.ZoomModeHeightViewer : Return sh
                Case Else : Return Math.Min(sw, sh)
            End Select
        End Function

        ''' <summary>Where the page's top-left corner lies on the control, after centring or scrolling.</summary>
        Private Function Origin(ByVal bmp As Bitmap, ByVal s As Double) As PointF
            Dim dw As Single = CSng(bmp.Width * s), dh As Single = CSng(bmp.Height * s)
            Dim cw As Single = ClientSize.Width, ch As Single = ClientSize.Height
            mScroll.X = Math.Max(0, Math.Min(mScroll.X, dw - cw))
            mScroll.Y = Math.Max(0, Math.Min(mScroll.Y, dh - ch))
            ' Only TopLeft and MiddleCenter are told apart. Horizontally, any alignment other than
            ' TopLeft is centred; vertically, any alignment other than MiddleCenter sits at the
            ' top. Bottom or right alignments therefore do not place the page as GdViewer does.
            Dim x As Single = If(dw <= cw, If(DocumentAlignment = ViewerDocumentAlignment.DocumentAlignmentTopLeft, 0, (cw - dw) / 2), -mScroll.X)
            Dim y As Single = If(dh <= ch, If(DocumentAlignment = ViewerDocumentAlignment.DocumentAlignmentMiddleCenter, (ch - dh) / 2, 0), -mScroll.Y)
            Return New PointF(x, y)
        End Function

        Private Function ClientToDoc(ByVal p As Point) As PointF
            Dim bmp As Bitmap = PageBitmap()
            If bmp Is Nothing Then Return PointF.Empty
            Dim s As Double = GetScale(), o As PointF = Origin(bmp, s)
            Return New PointF(CSng((p.X - o.X) / s), CSng((p.Y - o.Y) / s))
        End Function

        Private Function DocToClient(ByVal r As RectangleF) As Rectangle
            Dim bmp As Bitmap = PageBitmap()
            Dim s As Double = GetScale(), o As PointF = Origin(bmp, s)
            Return Rectangle.Round(New RectangleF(CSng(o.X + r.X * s), CSng(o.Y + r.Y * s), CSng(r.Width * s), CSng(r.Height * s)))
        End Function

        ''' <summary>Mouse position on the page in document pixels.</summary>
        Public Function GetMouseLeftInDocument() As Single
            Return mMouseDoc.X
        End Function

        Public Function GetMouseTopInDocument() As Single
            Return mMouseDoc.Y
        End Function
#End Region

#Region "Rectangle selection"
        Public Function IsRect() As Boolean
            Return mRect.Width > 0 AndAlso mRect.Height > 0
        End Function

        Public Sub GetRectCoordinatesOnDocument(ByRef left As Integer, ByRef top As Integer, ByRef width As Integer, ByRef height As Integer)
            left = mRect.X : top = mRect.Y : width = mRect.Width : height = mRect.Height
        End Sub

        Public Sub GetRectCoordinatesOnDocumentInches(ByRef left As Single, ByRef top As Single, ByRef width As Single, ByRef height As Single)
            Dim rx As Single = HorizontalResolution, ry As Single = VerticalResolution
            left = mRect.X / rx : top = mRect.Y / ry : width = mRect.Width / rx : height = mRect.Height / ry
        End Sub

        Public Sub SetRectCoordinatesOnDocument(ByVal left As Integer, ByVal top As Integer, ByVal width As Integer, ByVal height As Integer)
            mRect = New Rectangle(left, top, width, height)
            Invalidate()
        End Sub

        Public Sub ClearRect()
            mRect = Rectangle.Empty
            Invalidate()
        End Sub
#End Region

#Region "Annotations"
        Public Function GetAnnotationCount() As Integer
            Return mAnnots.Count
        End Function

        Public Function GetAnnotationFromIdx(ByVal annotationIdx As Integer) As Annotation
            If annotationIdx < 0 OrElse annotationIdx >= mAnnots.Count Then mStat = GdPictureStatus.InvalidParameter : Return Nothing
            mStat = GdPictureStatus.OK
            Return mAnnots(annotationIdx)
        End Function

        Public Function GetSelectedAnnotationIdx() As Integer
            Return mSelected
        End Function

        Public Function GetAnnotationManager() As AnnotationManager
            Return New AnnotationManager(Me)
        End Function

        Friend Function AddAnnotation(ByVal a As Annotation) As Integer
            mAnnots.Add(a)
            Invalidate()
            Return mAnnots.Count - 1
        End Function

        Public Function DeleteAnnotation(ByVal annotationIdx As Integer) As GdPictureStatus
            If annotationIdx < 0 OrElse annotationIdx >= mAnnots.Count Then Return GdPictureStatus.InvalidParameter
            If annotationIdx = mEditIdx Then EndTextEdit()
            mAnnots.RemoveAt(annotationIdx)
            If mSelected = annotationIdx Then
                mSelected = -1
            ElseIf mSelected > annotationIdx Then
                mSelected -= 1
            End If
            Invalidate()
            Return GdPictureStatus.OK
        End Function

        ''' <summary>Annotations here are always part of the page, so there is nothing left to commit.</summary>
        Public Function SaveAnnotationsToPage() As GdPictureStatus
            EndTextEdit()
            Invalidate()
            Return GdPictureStatus.OK
        End Function

        Public Function SaveAnnotationsToXMP(ByVal path As String) As GdPictureStatus
            EndTextEdit()
            mStat = AnnotationXml.SaveFile(mAnnots, path)
            Return mStat
        End Function

        ''' <summary>Replaces the page's annotations by those of the file.</summary>
        Public Function LoadAnnotationsFromXMP(ByVal path As String) As GdPictureStatus
            Try
                Dim list As List(Of Annotation) = AnnotationXml.LoadFile(path)
                EndTextEdit()
                mAnnots.Clear() : mSelected = -1
                mAnnots.AddRange(list)
                mStat = GdPictureStatus.OK
            Catch ex As Exception
                mStat = GdPictureStatus.GenericError
            End Try
            Invalidate()
            Return mStat
        End Function

        ''' <summary>Draws the annotations into the page image itself (the image of the store when the page is one).</summary>
        Public Function BurnAnnotationsToPage(ByVal withoutSelectedAnnotations As Boolean) As GdPictureStatus
            Dim bmp As Bitmap = PageBitmap()
            If bmp Is Nothing Then mStat = GdPictureStatus.GenericError : Return mStat
            EndTextEdit()
            Using g As Graphics = Graphics.FromImage(bmp)
                g.SmoothingMode = SmoothingMode.AntiAlias
                For Each a As Annotation In mAnnots
                    If withoutSelectedAnnotations AndAlso a.Selected Then Continue For
                    a.Draw(g, bmp.HorizontalResolution, bmp.VerticalResolution)
                Next
            End Using
            Invalidate()
            mStat = GdPictureStatus.OK
            Return mStat
        End Function

        Public Sub SetAnnotationEditorMode(ByVal editorMode As Boolean)
            mEditorMode = editorMode
            If Not editorMode Then EndTextEdit() : SelectAnnotation(-1, False)
        End Sub

        Private ReadOnly Property Editing As Boolean
            Get
                Return mEditorMode OrElse MouseMode = ViewerMouseMode.MouseModeAnnotationEditor
            End Get
        End Property

        Private Sub SelectAnnotation(ByVal idx As Integer, ByVal raise As Boolean)
            If mSelected >= 0 AndAlso mSelected < mAnnots.Count Then mAnnots(mSelected).SetSelected(False)
            mSelected = idx
            If idx >= 0 Then mAnnots(idx).SetSelected(True)
            Invalidate()
            If raise AndAlso idx >= 0 Then RaiseEvent AnnotationSelected(idx)
        End Sub

        Private Function HitTest(ByVal d As PointF) As Integer
            Dim rx As Single = HorizontalResolution, ry As Single = VerticalResolution
            Dim slack As Single = CSng(4 / Math.Max(GetScale(), 0.01))
            For i As Integer = mAnnots.Count - 1 To 0 Step -1
                Dim r As RectangleF = mAnnots(i).PixelBounds(rx, ry)
                r.Inflate(slack, slack)
                If mAnnots(i).CanSelect AndAlso r.Contains(d) Then Return i
            Next
            Return -1
        End Function

        ''' <summary>
        ''' Only a square about 8 screen pixels around the bottom-right corner works as a handle,
        ''' unlike GdViewer's handles on the corners and sides.
        ''' </summary>
        Private Function OnResizeHandle(ByVal d As PointF) As Boolean
            If mSelected < 0 OrElse Not mAnnots(mSelected).CanResize Then Return False
            Dim r As RectangleF = mAnnots(mSelected).PixelBounds(HorizontalResolution, VerticalResolution)
            Dim h As Single = CSng(8 / Math.Max(GetScale(), 0.01))
            Return Math.Abs(d.X - r.Right) <= h AndAlso Math.Abs(d.Y - r.Bottom) <= h
        End Function

        ' Interactive adds: the next drag on the page makes the annotation. Widths are in inches.
        Private Sub Arm(ByVal a As Annotation, ByVal g As Gesture)
            CancelLastAnnotInteractiveAdd()
            mPending = a
            mPendingGesture = g
        End Sub

        Public Sub CancelLastAnnotInteractiveAdd()
            mPending = Nothing
            If mDrag = DragKind.Adding Then mDrag = DragKind.None
            Invalidate()
        End Sub

        Public Sub AddRectangleAnnotInteractive(ByVal fill As Boolean, ByVal border As Boolean, ByVal fillColor As Color, ByVal borderColor As Color, ByVal borderWidth As Single, ByVal opacity As Single)
            Arm(New AnnotationRectangle With {.Fill = fill, .Border = border, .FillColor = fillColor, .StrokeColor = borderColor, .BorderWidth = borderWidth, .Opacity = opacity}, Gesture.Box)
        End Sub

        Public Sub AddEllipseAnnotInteractive(ByVal fill As Boolean, ByVal border As Boolean, ByVal fillColor As Color, ByVal borderColor As Color, ByVal borderWidth As Single, ByVal opacity As Single)
            Arm(New AnnotationEllipse With {.Fill = fill, .Border = border, .FillColor = fillColor, .StrokeColor = borderColor, .BorderWidth = borderWidth, .Opacity = opacity}, Gesture.Box)
        End Sub

        Public Sub AddRectangleHighlighterAnnotInteractive(ByVal fillColor As Color)
            Arm(New AnnotationRectangleHighlighter With {.FillColor = fillColor}, Gesture.Box)
        End Sub

        ''' <summary>
        ''' startCap and endCap are ignored, so the line keeps the annotation's own ends.
        ''' </summary>
        Public Sub AddLineAnnotInteractive(ByVal color As Color, ByVal width As Single, ByVal startCap As LineCap, ByVal endCap As LineCap, ByVal opacity As Single)
            Arm(New AnnotationLine With {.StrokeColor = color, .BorderWidth = width, .Opacity = opacity}, Gesture.Line)
        End Sub

        Public Sub AddLineArrowAnnotInteractive(ByVal color As Color, ByVal width As Single, ByVal arrowWidth As Single, ByVal arrowHeight As Single, ByVal arrowFilled As Boolean, ByVal opacity As Single)
            Arm(New AnnotationLineArrow With {.StrokeColor = color, .BorderWidth = width, .ArrowWidth = arrowWidth, .ArrowHeight = arrowHeight, .ArrowFilled = arrowFilled, .Opacity = opacity}, Gesture.Line)
        End Sub

        ''' <summary>
        ''' startCap and endCap are ignored here as well.
        ''' </summary>
        Public Sub AddFreeHandAnnotInteractive(ByVal color As Color, ByVal width As Single, ByVal startCap As LineCap, ByVal endCap As LineCap, ByVal opacity As Single)
            Arm(New AnnotationFreeHand With {.StrokeColor = color, .BorderWidth = width, .Opacity = opacity}, Gesture.Path)
        End Sub

        Public Sub AddFreeHandHighlighterAnnotInteractive(ByVal color As Color, ByVal width As Single)
            Arm(New AnnotationFreeHandHighlighter With {.StrokeColor = color, .BorderWidth = width}, Gesture.Path)
        End Sub

        Public Sub AddConnectedLinesAnnotInteractive(ByVal color As Color, ByVal width As Single, ByVal opacity As Single)
            Arm(New AnnotationConnectedLines With {.StrokeColor = color, .BorderWidth = width, .Opacity = opacity}, Gesture.Path)
        End Sub

        ''' <summary>
        ''' The angle is ignored, so the text box is never turned.
        ''' </summary>
        Public Sub AddTextAnnotationInteractive(ByVal text As String, ByVal foreColor As Color, ByVal fontName As String, ByVal fontStyle As FontStyle, ByVal fontSize As Single,
                                                ByVal border As Boolean, ByVal borderColor As Color, ByVal backColor As Color, ByVal opacity As Single, ByVal angle As Single)
            Arm(New AnnotationText With {.Text = text, .ForeColor = foreColor, .FontName = fontName, .FontStyle = fontStyle, .FontSize = fontSize,
                .Border = border, .StrokeColor = borderColor, .FillColor = backColor, .Opacity = opacity}, Gesture.Box)
        End Sub

        ''' <summary>
        ''' The angle is ignored, so the note is never turned.
        ''' </summary>
        Public Sub AddStickyNoteAnnotationInteractive(ByVal text As String, ByVal foreColor As Color, ByVal fontName As String, ByVal fontStyle As FontStyle, ByVal fontSize As Single, ByVal opacity As Single, ByVal angle As Single)
            Arm(New AnnotationStickyNote With {.Text = text, .ForeColor = foreColor, .FontName = fontName, .FontStyle = fontStyle, .FontSize = fontSize, .Opacity = opacity}, Gesture.Box)
        End Sub

        ''' <summary>
        ''' hoverColor, hoverFontStyle and angle are ignored: the link looks the same under the
        ''' mouse and is never turned.
        ''' </summary>
        Public Sub AddLinkAnnotationInteractive(ByVal text As String, ByVal link As String, ByVal foreColor As Color, ByVal hoverColor As Color, ByVal fontName As String,
                                                ByVal fontStyle As FontStyle, ByVal hoverFontStyle As FontStyle, ByVal fontSize As Single, ByVal angle As Single)
            ' The font size comes as a scale of the box height (1.0 = 12 pt).
            Arm(New AnnotationLink With {.Text = text, .Link = link, .ForeColor = foreColor, .FontName = fontName, .FontStyle = fontStyle, .FontSize = Math.Max(1, fontSize * 12)}, Gesture.Box)
        End Sub

        Private Sub FinishAdd(ByVal d As PointF)
            Dim a As Annotation = mPending
            Dim rx As Single = HorizontalResolution, ry As Single = VerticalResolution
            Dim p0 As New PointF(mDownDoc.X / rx, mDownDoc.Y / ry), p1 As New PointF(d.X / rx, d.Y / ry)
            Dim tiny As Boolean = Math.Abs(d.X - mDownDoc.X) * GetScale() < 4 AndAlso Math.Abs(d.Y - mDownDoc.Y) * GetScale() < 4
            Select Case mPendingGesture
                Case Gesture.Path
                    If mPathInches.Count < 2 Then Return
                    CType(a, AnnotationFreeHand).SetPointsInches(mPathInches)
                Case Gesture.Line
                    If tiny Then Return
                    a.Left = p0.X : a.Top = p0.Y : a.Width = p1.X - p0.X : a.Height = p1.Y - p0.Y
                Case Else
                    If tiny Then
                        ' A click alone places a text box, note or link of a default size.
                        If a.EditableText Is Nothing Then Return
                        p1 = New PointF(p0.X + 2, p0.Y + 0.5F)
                    End If
                    a.Left = Math.Min(p0.X, p1.X) : a.Top = Math.Min(p0.Y, p1.Y)
                    a.Width = Math.Abs(p1.X - p0.X) : a.Height = Math.Abs(p1.Y - p0.Y)
            End Select
            mPending = Nothing
            Dim idx As Integer = AddAnnotation(a)
            RaiseEvent AnnotationAddedByUser(idx)
        End Sub

        Private Sub StartTextEdit(ByVal idx As Integer)
            EndTextEdit()
            Dim a As Annotation = mAnnots(idx)
            mEditIdx = idx
            RaiseEvent AnnotationStartEditingText(idx)
            mEditBox = New TextBox With {.Multiline = True, .Text = a.EditableText, .Bounds = DocToClient(a.PixelBounds(HorizontalResolution, VerticalResolution))}
            AddHandler mEditBox.LostFocus, Sub() EndTextEdit()
            AddHandler mEditBox.KeyDown, Sub(s, e) If e.KeyCode = Keys.Escape OrElse (e.KeyCode = Keys.Enter AndAlso e.Control) Then EndTextEdit()
            Controls.Add(mEditBox)
            mEditBox.Focus()
        End Sub

        Private Sub EndTextEdit()
            If mEditBox Is Nothing Then Return
            Dim box As TextBox = mEditBox, idx As Integer = mEditIdx
            mEditBox = Nothing : mEditIdx = -1
            If idx >= 0 AndAlso idx < mAnnots.Count Then mAnnots(idx).EditableText = box.Text
            Controls.Remove(box)
            box.Dispose()
            Invalidate()
            If idx >= 0 Then RaiseEvent AnnotationEndEditingText(idx)
        End Sub
#End Region

#Region "Mouse and painting"
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            Dim bmp As Bitmap = PageBitmap()
            If bmp IsNot Nothing Then
                Dim d As PointF = ClientToDoc(e.Location)
                mMouseDoc = d : mDownDoc = d : mLastDoc = d : mLastClient = e.Location : mMoved = False
                mDrag = DragKind.None
                If e.Button = MouseButtons.Left AndAlso mPending IsNot Nothing Then
                    mDrag = DragKind.Adding
                    mPathInches = New List(Of PointF) From {New PointF(d.X / HorizontalResolution, d.Y / VerticalResolution)}
                ElseIf e.Button = MouseButtons.Left Then
                    Dim hit As Integer = HitTest(d)
                    If hit >= 0 Then RaiseEvent AnnotationClicked(hit)
                    If Editing Then
                        If OnResizeHandle(d) Then
                            mDrag = DragKind.Resizing
                        ElseIf hit >= 0 Then
                            SelectAnnotation(hit, True)
                            If mAnnots(hit).CanMove Then mDrag = DragKind.Moving
                        Else
                            SelectAnnotation(-1, False)
                        End If
                    Else
                        Select Case MouseMode
                            Case ViewerMouseMode.MouseModePan : mDrag = DragKind.Panning
                            Case ViewerMouseMode.MouseModeAreaSelection, ViewerMouseMode.mode_selectandpan : mDrag = DragKind.Rect
                            Case ViewerMouseMode.MouseModeMagnifyingGlass : mDrag = DragKind.Magnify : Invalidate()
                        End Select
                    End If
                ElseIf e.Button = MouseButtons.Right AndAlso Not Editing Then
                    If MouseMode = ViewerMouseMode.MouseModePan Then mDrag = DragKind.Rect
                    If MouseMode = ViewerMouseMode.mode_selectandpan Then mDrag = DragKind.Panning
                End If
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            If PageBitmap() IsNot Nothing Then
                Dim d As PointF = ClientToDoc(e.Location)
                mMouseDoc = d
                Dim dx As Single = (d.X - mLastDoc.X) / HorizontalResolution, dy As Single = (d.Y - mLastDoc.Y) / VerticalResolution
                Select Case mDrag
                    Case DragKind.Adding
                        If mPendingGesture = Gesture.Path Then mPathInches.Add(New PointF(d.X / HorizontalResolution, d.Y / VerticalResolution))
                        Invalidate()
                    Case DragKind.Moving
                        Dim a As Annotation = mAnnots(mSelected)
                        a.Left += dx : a.Top += dy : mMoved = True
                        Invalidate()
                    Case DragKind.Resizing
                        Dim a As Annotation = mAnnots(mSelected)
                        a.Width += dx : a.Height += dy : mMoved = True
                        Invalidate()
                    Case DragKind.Panning
                        mScroll.X -= e.X - mLastClient.X : mScroll.Y -= e.Y - mLastClient.Y
                        Invalidate()
                    Case DragKind.Rect
                        Dim bmp As Bitmap = PageBitmap()
                        Dim r As Rectangle = Rectangle.FromLTRB(CInt(Math.Min(mDownDoc.X, d.X)), CInt(Math.Min(mDownDoc.Y, d.Y)), CInt(Math.Max(mDownDoc.X, d.X)), CInt(Math.Max(mDownDoc.Y, d.Y)))
                        mRect = Rectangle.Intersect(r, New Rectangle(0, 0, bmp.Width, bmp.Height))
                        Invalidate()
                    Case DragKind.Magnify
                        Invalidate()
                End Select
                mLastDoc = d : mLastClient = e.Location
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            Dim kind As DragKind = mDrag
            mDrag = DragKind.None
            If PageBitmap() IsNot Nothing Then
                Dim d As PointF = ClientToDoc(e.Location)
                Select Case kind
                    Case DragKind.Adding
                        FinishAdd(d)
                    Case DragKind.Moving
                        If mMoved Then RaiseEvent AnnotationMoved(mSelected)
                    Case DragKind.Resizing
                        If mMoved Then
                            Dim a As Annotation = mAnnots(mSelected)
                            If TypeOf a IsNot AnnotationLine Then
                                a.Width = Math.Max(0.05F, a.Width) : a.Height = Math.Max(0.05F, a.Height)
                            End If
                            RaiseEvent AnnotationResized(mSelected)
                        End If
                    Case DragKind.Rect
                        If mRect.Width * GetScale() >= 3 AndAlso mRect.Height * GetScale() >= 3 Then
                            RaiseEvent RectEditedByUser()
                        Else
                            mRect = Rectangle.Empty
                        End If
                End Select
                Invalidate()
            End If
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            If Editing AndAlso mPending Is Nothing AndAlso mSelected >= 0 AndAlso mAnnots(mSelected).EditableText IsNot Nothing Then StartTextEdit(mSelected)
            MyBase.OnDoubleClick(e)
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            If EnableMouseWheel AndAlso PageBitmap() IsNot Nothing Then
                If MouseWheelMode = ViewerMouseWheelMode.MouseWheelModeZoom Then
                    If e.Delta > 0 Then ZoomIN() Else ZoomOUT()
                ElseIf MouseWheelMode = ViewerMouseWheelMode.MouseWheelModeVerticalScroll Then
                    mScroll.Y -= e.Delta
                    Invalidate()
                End If
            End If
            MyBase.OnMouseWheel(e)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            Dim bmp As Bitmap = PageBitmap()
            If bmp IsNot Nothing Then
                Dim s As Double = GetScale(), o As PointF = Origin(bmp, s)
                g.InterpolationMode = If(s < 1, InterpolationMode.HighQualityBilinear, InterpolationMode.Bilinear)
                g.DrawImage(bmp, New RectangleF(o.X, o.Y, CSng(bmp.Width * s), CSng(bmp.Height * s)))
                If PageBordersPenSize > 0 Then
                    Using p As New Pen(PageBordersColor, PageBordersPenSize) : g.DrawRectangle(p, o.X, o.Y, CSng(bmp.Width * s), CSng(bmp.Height * s)) : End Using
                End If
                Dim state As GraphicsState = g.Save()
                g.TranslateTransform(o.X, o.Y)
                g.ScaleTransform(CSng(s), CSng(s))
                g.SmoothingMode = SmoothingMode.AntiAlias
                Dim rx As Single = HorizontalResolution, ry As Single = VerticalResolution
                If RenderGdPictureAnnots Then
                    For Each a As Annotation In mAnnots
                        a.Draw(g, rx, ry)
                    Next
                End If
                Dim px As Single = CSng(1 / Math.Max(s, 0.01))
                If mDrag = DragKind.Adding AndAlso mPending IsNot Nothing Then
                    Using p As New Pen(mPending.StrokeColor, Math.Max(px, mPending.BorderWidth * rx))
                        If mPendingGesture = Gesture.Path AndAlso mPathInches.Count > 1 Then
                            g.DrawLines(p, mPathInches.Select(Function(q) New PointF(q.X * rx, q.Y * ry)).ToArray())
                        ElseIf mPendingGesture = Gesture.Line Then
                            g.DrawLine(p, mDownDoc, mMouseDoc)
                        Else
                            p.Width = px : p.DashStyle = DashStyle.Dash
                            g.DrawRectangle(p, Math.Min(mDownDoc.X, mMouseDoc.X), Math.Min(mDownDoc.Y, mMouseDoc.Y), Math.Abs(mMouseDoc.X - mDownDoc.X), Math.Abs(mMouseDoc.Y - mDownDoc.Y))
                        End If
                    End Using
                End If
                If mSelected >= 0 AndAlso mSelected < mAnnots.Count Then
                    Dim r As RectangleF = mAnnots(mSelected).PixelBounds(rx, ry)
                    Using p As New Pen(AnnotationSelectionLineColor, px) With {.DashStyle = DashStyle.Dash}
                        g.DrawRectangle(p, r.X, r.Y, r.Width, r.Height)
                    End Using
                    Using b As New SolidBrush(AnnotationResizeRotateHandlesColor)
                        g.FillRectangle(b, r.Right - 4 * px, r.Bottom - 4 * px, 8 * px, 8 * px)
                    End Using
                End If
                If IsRect() Then
                    Using p As New Pen(RectBorderColor, Math.Max(1, RectBorderSize) * px) With {.DashStyle = DashStyle.Dash}
                        g.DrawRectangle(p, mRect)
                    End Using
                End If
                g.Restore(state)
                If mDrag = DragKind.Magnify Then
                    Dim mw As Integer = Math.Max(10, MagnifierWidth), mh As Integer = Math.Max(10, MagnifierHeight)
                    Dim sw As Single = CSng(mw / (s * MagnifierZoomX)), sh As Single = CSng(mh / (s * MagnifierZoomY))
                    Dim dest As New Rectangle(mLastClient.X - mw \ 2, mLastClient.Y - mh \ 2, mw, mh)
                    g.FillRectangle(Brushes.White, dest)
                    g.DrawImage(bmp, dest, New RectangleF(mMouseDoc.X - sw / 2, mMouseDoc.Y - sh / 2, sw, sh), GraphicsUnit.Pixel)
                    g.DrawRectangle(Pens.Black, dest)
                End If
            End If
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then ResetDocument()
            MyBase.Dispose(disposing)
        End Sub
#End Region

    End Class

End Namespace
