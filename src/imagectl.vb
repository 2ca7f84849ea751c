' Loads images or PDF pages, then recolours, crops, rotates, filters, resizes and saves them, and
' shows the result in a GdViewer control. The shared state is the GdPicture image handle in
' p_CurrentImage, where 0 means no image. Load, render and display methods replace that handle.
' Edit methods change it in place and then redisplay it through ppb. releaseImage and clearImage
' free the handle and reset it to 0. PDF text and render methods work on oGdPicturePDF, so an open
' method must load a file before they run. The sizing methods read ppb.Parent, pPages and
' pintExtraWidth, so the viewer needs a parent first.
Imports GdPicture14

Public Class imagectl

    ''' <summary>
    ''' Handle of the image being worked on, or 0 when none is loaded; almost every method below
    ''' reads or replaces it.
    ''' </summary>
    Private p_CurrentImage As Integer = 0
    Private oGdPictureImaging As New GdPictureImaging()
    Public oGdPicturePDF As New GdPicturePDF()
    ''' <summary>
    ''' Scale from image height to viewer height, worked out in setWidthbyImage and used to derive
    ''' the viewer width.
    ''' </summary>
    Private hr As Double
    ''' <summary>
    ''' Number of viewers that split the parent's width. The sizing methods divide by it with
    ''' integer division, so it must be above zero where no guard is shown. Only the constructors
    ''' that take noPerPage set it.
    ''' </summary>
    Private pPages As Integer
    ''' <summary>
    ''' Pixels taken off the parent's width before it is split between pPages viewers.
    ''' </summary>
    Private pintExtraWidth As Integer
    Private pAnnotActive As Boolean = False
    Private pMagnify As Boolean = False
    ''' <summary>
    ''' Set to 1 by each display method in this class; nothing here reads it.
    ''' </summary>
    Private pdispType As Integer = 0
    Private pPageNo As Integer
    Private pAnnotPath As String
    Private pAnnotLoaded As Boolean = False
    Private pAnnoteEditing As Boolean = False
    Private pImagePath As String = ""
    ''' <summary>
    ''' When True, the colour pipelines invert black-on-white images and recolour black to the
    ''' chosen text colour.
    ''' </summary>
    Private pUseMusicColour As Boolean
    Private ppb As GdPicture14.GdViewer
    Private pimgHeight As Integer = 0
    Private pimgWidth As Integer = 0
    Private pimgHeightInches As Double = 0.0
    Private pimgWidthInches As Double = 0.0
    Private phRes As Integer = 0
    Private pvRes As Integer = 0
    Private pImgIndex As Integer = 0

    Property ImgIndex() As Integer
        Get
            Return pImgIndex
        End Get
        Set(ByVal value As Integer)
            pImgIndex = value
        End Set
    End Property

    Property vRes() As Integer
        Get
            Return pvRes
        End Get
        Set(value As Integer)
            pvRes = value
        End Set
    End Property

    Property hRes() As Integer
        Get
            Return phRes
        End Get
        Set(value As Integer)
            phRes = value
        End Set
    End Property

    Property imgHeightInches() As Double
        Get
            Return pimgHeightInches
        End Get
        Set(ByVal value As Double)
            pimgHeightInches = value
        End Set
    End Property

    Property imgWidthInches() As Double
        Get
            Return pimgWidthInches
        End Get
        Set(ByVal value As Double)
            pimgWidthInches = value
        End Set
    End Property

    Property imgHeight() As Integer
        Get
            Return pimgHeight
        End Get
        Set(ByVal value As Integer)
            pimgHeight = value
        End Set
    End Property


    Property imgWidth() As Integer
        Get
            Return pimgWidth
        End Get
        Set(ByVal value As Integer)
            pimgWidth = value
        End Set
    End Property


    Public Property mypb() As GdPicture14.GdViewer
        Get
            Return ppb
        End Get
        Set(ByVal value As GdPicture14.GdViewer)
            ppb = value
        End Set
    End Property

    Property UseMusicColour() As Boolean
        Get
            Return pUseMusicColour
        End Get
        Set(ByVal value As Boolean)
            pUseMusicColour = value
        End Set
    End Property

    Property ImagePath() As String
        Get
            Return pImagePath
        End Get
        Set(ByVal value As String)
            pImagePath = value
        End Set
    End Property


    Property AnnoteEditing() As Boolean
        Get
            Return pAnnoteEditing
        End Get
        Set(ByVal value As Boolean)
            pAnnoteEditing = value
        End Set
    End Property

    Property AnnotLoaded() As Boolean
        Get
            Return pAnnotLoaded
        End Get
        Set(ByVal value As Boolean)
            pAnnotLoaded = value
        End Set
    End Property

    Property MagnifyOn() As Boolean
        Get
            Return pMagnify
        End Get
        Set(ByVal value As Boolean)
            ' Applying the mouse mode at once means the viewer changes as soon as the flag is set,
            ' with no separate call.
            pMagnify = value
            setMagnifier()
        End Set
    End Property


    Property AnnotPath() As String
        Get
            Return pAnnotPath
        End Get
        Set(ByVal value As String)
            pAnnotPath = value
        End Set
    End Property

    Property songPageNo() As Integer
        Get
            Return pPageNo
        End Get
        Set(ByVal value As Integer)
            pPageNo = value
        End Set
    End Property

    Property dispType() As Integer
        Get
            Return pdispType
        End Get
        Set(ByVal value As Integer)
            pdispType = value
        End Set
    End Property

    Property AnnotateMe() As Boolean
        Get
            Return pAnnotActive
        End Get
        Set(ByVal value As Boolean)
            pAnnotActive = value
        End Set
    End Property

    Property intExtraWidth() As Integer
        Get
            Return pintExtraWidth
        End Get
        Set(ByVal value As Integer)
            pintExtraWidth = value
        End Set
    End Property

    Property ctl_CurrentImage() As Integer
        Get
            Return p_CurrentImage
        End Get
        Set(ByVal value As Integer)
            p_CurrentImage = value
        End Set
    End Property

    Public Sub setTransparency(ByVal sThreshold As Int32, ByVal bColour As System.Drawing.Color, ByVal tColour As System.Drawing.Color)
        ' sThreshold threshold range 0 to 100 (in percent), it represent the strength of the operation. For example, 50 will convert the color White to a bit more white; 75 will convert the White to a much white; 100 will convert to the full white. A value of 50 is a good value to start.
        Try
            oGdPictureImaging.ConvertTo32BppPARGB(p_CurrentImage)
            ' White becomes transparent when the background colour is near black, or when the text
            ' colour is not near black; otherwise white is swapped for the background colour.
            ' Nearness is judged by coloursDifferent, not by exact equality.
            If Not coloursDifferent(bColour, Color.Black) Or (coloursDifferent(tColour, Color.Black) And Not (tColour = Color.Black)) Then
                oGdPictureImaging.SwapColor(p_CurrentImage, System.Drawing.Color.White, Color.Transparent, sThreshold)
            Else
                oGdPictureImaging.SwapColor(p_CurrentImage, System.Drawing.Color.White, bColour, sThreshold)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Treats two colours as the same when their summed channel differences, doubled and divided by
    ''' 255, round to 1 or less. CInt rounds half to even, so a sum up to 191 counts as the same and
    ''' 192 or more counts as different. Example: (200,0,0) against black gives 400/255 = 1.57,
    ''' which rounds to 2, so the result is True. (40,40,40) gives 240/255 = 0.94, which rounds to
    ''' 1, so the result is False.
    ''' </summary>
    Private Function coloursDifferent(ByVal color1 As Color, ByVal color2 As Color) As Boolean
        Dim redsum As Integer
        Dim greensum As Integer
        Dim bluesum As Integer
        redsum = Math.Abs(CInt(color1.R - color2.R))
        greensum = Math.Abs(CInt(color1.G - color2.G))
        bluesum = Math.Abs(CInt(color1.B - color2.B))
        If CInt(((redsum + greensum + bluesum) * 2) / 255) <= 1 Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Sub setBlackColour(ByVal prevcolor As System.Drawing.Color, ByVal curcolor As System.Drawing.Color)
        Try
            ' Skips the swap when the colours are equal. The threshold of 50 lets near matches of
            ' prevcolor be swapped too.
            If prevcolor <> curcolor Then
                oGdPictureImaging.SwapColor(p_CurrentImage, prevcolor, curcolor, 50)
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Loads an icon and makes it a square whose side is at most intMax, then shows it in the
    ''' viewer. It also keeps the file path and replaces p_CurrentImage without releasing the
    ''' earlier handle.
    ''' </summary>
    Public Sub resizeLinkIcon(ByVal intMax As Int32, ByVal strFilepath As String)
        pImagePath = strFilepath
        ppb.BorderStyle = BorderStyle.None
        p_CurrentImage = oGdPictureImaging.CreateGdPictureImageFromFile(strFilepath)
        If p_CurrentImage <> 0 Then
            Dim intheight As Integer = oGdPictureImaging.GetHeight(p_CurrentImage)
            Dim intwidth As Integer = oGdPictureImaging.GetWidth(p_CurrentImage)
            Dim intNewSize As Integer = 0
            Dim fhorres As Single = oGdPictureImaging.GetHorizontalResolution(p_CurrentImage)
            Dim fvertres As Single = oGdPictureImaging.GetVerticalResolution(p_CurrentImage)
            ' Lowers the resolution on the longer side's partner axis by the aspect ratio.
            ' Example: 200 high by 100 wide sets horizontal resolution to half, so the square
            ' resize that follows keeps the physical proportions.
            If intheight > intwidth Then
                oGdPictureImaging.SetHorizontalResolution(p_CurrentImage, fhorres * (intwidth / intheight))
            Else
                If intwidth > intheight Then
                    oGdPictureImaging.SetVerticalResolution(p_CurrentImage, fvertres * (intheight / intwidth))
                End If
            End If

            ' Picks the square side. If both sides exceed intMax, the side is intMax; otherwise
            ' one side is used. Example with intMax 100: 150 high by 60 wide gives 60, and 50 high
            ' by 80 wide gives 50. A square image within the limit gives 0, which skips the
            ' resize.
            If intheight > intMax Then


                If intwidth > intMax Then
                    intNewSize = intMax
                Else
                    intNewSize = intwidth
                End If

            Else

                If intwidth > intMax Then
                    intNewSize = intheight
                Else
                    If intheight > intwidth Then
                        intNewSize = intwidth
                    ElseIf intheight = intwidth Then
                        intNewSize = 0
                    Else
                        intNewSize = intheight
                    End If

                End If
            End If

            If intNewSize > 0 Then
                oGdPictureImaging.Resize(p_CurrentImage, intNewSize, intNewSize, Drawing2D.InterpolationMode.HighQualityBicubic)
            End If

            ppb.DisplayFromGdPictureImage(p_CurrentImage)

        End If

    End Sub

    ''' <summary>
    ''' Encodes the current image as JPEG at quality 100. Returns Nothing if the save throws, for
    ''' example when no image is loaded.
    ''' </summary>
    Public Function getImageBytes() As Byte()
        Dim bImageData As Byte() = Nothing
        Dim bImageDataSize As Int32

        Try
            oGdPictureImaging.SaveAsByteArray(p_CurrentImage, bImageData, bImageDataSize, GdPicture14.DocumentFormat.DocumentFormatJPEG, 100)
        Catch ex As Exception

        End Try
        Return bImageData
    End Function


    ''' <summary>
    ''' Sizes the viewer width from the image and chooses between 100% and fit zoom. Example: viewer
    ''' height 600 and image height 1200 give hr 0.5. An image 800 wide then scales to 400. With a
    ''' parent 1000 wide, extra 100 and pPages 2, the share is 900 \ 2 = 450. Because 400 &lt; 450,
    ''' the width becomes 400 when annotation editing is on or pPages is above 1.
    ''' </summary>
    Public Sub setWidthbyImage(ByVal viewfit As Boolean)
        '3 zoom modes : viewfit, zoom100, none

        If oGdPictureImaging.GetHeight(p_CurrentImage) > 0 And pPages > 0 And p_CurrentImage <> 0 Then
            hr = ppb.Height / oGdPictureImaging.GetHeight(p_CurrentImage)
            ' With one viewer and no annotation editing, the viewer always takes the whole share
            ' of the parent's width, whatever the image's shape.
            If pAnnoteEditing = False And pPages <= 1 Then
                ppb.Width = (ppb.Parent.Width - pintExtraWidth) \ pPages
            Else
                If (oGdPictureImaging.GetWidth(p_CurrentImage) * (hr)) < (ppb.Parent.Width - pintExtraWidth) \ pPages Then
                    ppb.Width = oGdPictureImaging.GetWidth(p_CurrentImage) * (hr)
                Else
                    ppb.Width = (ppb.Parent.Width - pintExtraWidth) \ pPages
                End If
            End If
            If viewfit Then
                ppb.ZoomMode = ViewerZoomMode.ZoomModeFitToViewer
            Else
                ' 100% zoom is chosen only when the image fits inside the viewer on both axes;
                ' larger images fall back to fit-to-viewer.
                If oGdPictureImaging.GetWidth(p_CurrentImage) < ppb.Width And oGdPictureImaging.GetHeight(p_CurrentImage) < ppb.Height Then
                    ppb.ZoomMode = ViewerZoomMode.ZoomMode100
                Else
                    ppb.ZoomMode = ViewerZoomMode.ZoomModeFitToViewer
                End If
            End If
        Else
            ' With no usable image the width still follows the parent. The pPages check keeps the
            ' integer division from dividing by zero.
            If pPages > 0 Then
                ppb.Width = (ppb.Parent.Width - pintExtraWidth) \ pPages
            Else
                ppb.Width = ppb.Parent.Width - pintExtraWidth
            End If
            If viewfit Then
                ppb.ZoomMode = ViewerZoomMode.ZoomModeFitToViewer
            Else
                ppb.ZoomMode = ViewerZoomMode.ZoomMode100
            End If
        End If
        ' Ties IgnoreDocumentResolution to the zoom mode, so 100% zoom is drawn without the
        ' image's stored resolution and fit mode uses it.
        If ppb.ZoomMode = ViewerZoomMode.ZoomMode100 Then
            ppb.IgnoreDocumentResolution = True
        Else
            ppb.IgnoreDocumentResolution = False
        End If


    End Sub

    ''' <summary>
    ''' Reapplies the zoom rule from setWidthbyImage without touching the viewer width, for example
    ''' after the viewer has been resized.
    ''' </summary>
    Public Sub resetImgZoomMode(ByVal bFit As Boolean)
        If bFit Then
            ppb.ZoomMode = ViewerZoomMode.ZoomModeFitToViewer
        Else
            If oGdPictureImaging.GetWidth(p_CurrentImage) < ppb.Width And oGdPictureImaging.GetHeight(p_CurrentImage) < ppb.Height Then
                ppb.ZoomMode = ViewerZoomMode.ZoomMode100
            Else
                ppb.ZoomMode = ViewerZoomMode.ZoomModeFitToViewer
            End If
        End If

        If ppb.ZoomMode = ViewerZoomMode.ZoomMode100 Then
            ppb.IgnoreDocumentResolution = True
        Else
            ppb.IgnoreDocumentResolution = False
        End If

    End Sub


    ''' <summary>
    ''' Sets fit zoom and an even share of the parent width; pPages must not be 0 here.
    ''' </summary>
    Public Sub setWidthbyChords()
        ppb.ZoomMode = ViewerZoomMode.ZoomModeFitToViewer
        ppb.Width = (ppb.Parent.Width - pintExtraWidth) \ pPages
    End Sub


    ''' <summary>
    ''' Frees the image handle, closes any document in the viewer and clears it. The two Try blocks
    ''' keep a viewer failure from stopping the handle from being released.
    ''' </summary>
    Public Sub clearImage()
        Try
            If p_CurrentImage <> 0 Then
                oGdPictureImaging.ReleaseGdPictureImage(p_CurrentImage)
                p_CurrentImage = 0
            End If
        Catch ex As Exception

        End Try
        Try
            If Not ppb.PageCount = 0 Then
                ppb.CloseDocument()
            End If

            ppb.Clear()
            If ppb.GetAnnotationCount > 0 Then
                ' Deletes index 0 again and again because each deletion shifts the rest down. The
                ' loop bound is read once, at the count before deletion.
                For i As Int32 = 1 To ppb.GetAnnotationCount
                    ppb.DeleteAnnotation(0)
                Next
                ppb.SaveAnnotationsToPage()
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Turns the mouse into a 2x magnifier whose lens is at most 200 by 200 pixels and never larger
    ''' than the viewer; turning it off restores the default mouse mode.
    ''' </summary>
    Private Sub setMagnifier()
        If pMagnify Then
            ppb.MouseMode = ViewerMouseMode.MouseModeMagnifyingGlass
            ppb.MagnifierZoomX = 2
            ppb.MagnifierZoomY = 2
            If ppb.Height > 200 Then
                ppb.MagnifierHeight = 200
            Else
                ppb.MagnifierHeight = ppb.Height
            End If
            If ppb.Width > 200 Then
                ppb.MagnifierWidth = 200
            Else
                ppb.MagnifierWidth = ppb.Width
            End If
        Else
            ppb.MouseMode = ViewerMouseMode.MouseModeDefault
        End If


    End Sub
    ''' <summary>
    ''' Builds its own viewer with no parent and leaves pPages at 0. The caller must set a parent
    ''' before using the sizing methods, and setWidthbyChords also needs a page count.
    ''' </summary>
    Public Sub New()
        Dim lic As New GdPicture14.LicenseManager()
        lic.RegisterKEY("YOUR_GDPICTURE_LICENSE_KEY")
        ppb = New GdPicture14.GdViewer()
        ppb.DisplayQualityAuto = False
        ppb.PageBordersPenSize = 0
        ppb.AnnotationDropShadow = False
    End Sub

    ''' <summary>
    ''' Creates no viewer, so ppb stays Nothing unless mypb is set. Only members that don't touch
    ''' ppb can be used, such as openPDFnoviewer, getTextPDF, getTextareaPDF and returnImageFromPDF.
    ''' </summary>
    Public Sub New(ByVal mbWithoutViewer As Boolean)
        Dim lic As New GdPicture14.LicenseManager()
        lic.RegisterKEY("YOUR_GDPICTURE_LICENSE_KEY")

    End Sub

    ''' <summary>
    ''' Places the viewer in ctlParent at the given top and height and anchors it top and bottom, so
    ''' height follows the parent while width is left to the sizing methods.
    ''' </summary>
    Public Sub New(ByVal intTop As Int32, ByVal intHeight As Int32, ByVal ctlParent As Control, ByVal noPerPage As Integer)
        Dim lic As New LicenseManager()
        lic.RegisterKEY("YOUR_GDPICTURE_LICENSE_KEY")
        ppb = New GdPicture14.GdViewer()
        ppb.AnnotationDropShadow = False
        ppb.DisplayQualityAuto = False
        pPages = noPerPage
        With ppb
            .Parent = ctlParent
            .ZoomMode = ViewerZoomMode.ZoomModeFitToViewer
            .Top = intTop
            .Anchor = (AnchorStyles.Top Or AnchorStyles.Bottom)
            .Height = intHeight
            .BackColor = Color.White
            .SetAnnotationEditorMode(False)
            .PageBordersPenSize = 0
        End With
        pAnnoteEditing = False

    End Sub

    ''' <summary>
    ''' Same setup as the overload above but with no parent; the caller must attach ppb to a control
    ''' before any method reads ppb.Parent.
    ''' </summary>
    Public Sub New(ByVal intTop As Int32, ByVal intHeight As Int32, ByVal noPerPage As Integer)
        Dim lic As New GdPicture14.LicenseManager()
        lic.RegisterKEY("YOUR_GDPICTURE_LICENSE_KEY")
        ppb = New GdPicture14.GdViewer()
        ppb.AnnotationDropShadow = False
        ppb.DisplayQualityAuto = False
        pPages = noPerPage
        With ppb
            .ZoomMode = ViewerZoomMode.ZoomModeFitToViewer
            .Top = intTop
            .Anchor = (AnchorStyles.Top Or AnchorStyles.Bottom)
            .Height = intHeight
            .BackColor = Color.White
            .SetAnnotationEditorMode(False)
            .PageBordersPenSize = 0
        End With
        pAnnoteEditing = False

    End Sub


    ''' <summary>
    ''' Returns text from the given area of the selected PDF page, or an empty string if the call
    ''' throws.
    ''' </summary>
    Public Function getTextareaPDF(ByVal sl As Single, ByVal st As Single, ByVal sw As Single, ByVal sh As Single) As String
        Dim strText As String = ""
        Try
            strText = oGdPicturePDF.GetPageTextArea(sl, st, sw, sh)
        Catch ex As Exception

        End Try
        Return strText
    End Function

    ''' <summary>
    ''' Returns the text of the selected page, which is page 1 after openPDFnoviewer, or an empty
    ''' string on error.
    ''' </summary>
    Public Function getTextPDF() As String
        Dim strText As String = ""
        Try
            strText = oGdPicturePDF.GetPageText()
        Catch ex As Exception

        End Try
        Return strText
    End Function

    Public Function openPDFnoviewer(ByVal PDFPath As String) As GdPictureStatus
        Dim status As GdPicture14.GdPictureStatus
        status = oGdPicturePDF.LoadFromFile(PDFPath, False)

        If status = GdPicture14.GdPictureStatus.OK Then

            ' Selects page 1 so text calls work on a page straight after loading; a document with
            ' no pages leaves no page selected.
            If (Not oGdPicturePDF Is Nothing) AndAlso (oGdPicturePDF.GetPageCount > 0) Then
                oGdPicturePDF.SelectPage(1)
            End If
        End If
        Return status
    End Function


    Public Function openPDF(ByVal PDFPath As String) As GdPictureStatus
        Dim status As GdPicture14.GdPictureStatus
        status = oGdPicturePDF.LoadFromFile(PDFPath, False)
        If status = GdPicture14.GdPictureStatus.OK Then
            ppb.DisplayFromGdPicturePDF(oGdPicturePDF)
        End If
        Return status
    End Function

    ''' <summary>
    ''' Like openPDF, but normalizes every page before display. A page that fails to normalize is
    ''' skipped so the others still load.
    ''' </summary>
    Public Function openPDFAF(ByVal PDFPath As String) As GdPictureStatus
        Dim status As GdPicture14.GdPictureStatus
        status = oGdPicturePDF.LoadFromFile(PDFPath, False)
        If status = GdPicture14.GdPictureStatus.OK Then
            If (Not oGdPicturePDF Is Nothing) Then

                Dim pageNo As Integer
                Dim mPgCt As Integer = oGdPicturePDF.GetPageCount()
                For pageNo = 1 To mPgCt
                    Try
                        oGdPicturePDF.SelectPage(pageNo)
                        oGdPicturePDF.NormalizePage()
                    Catch ex As Exception

                    End Try
                Next
                ' After the loop pageNo is one past the last page, for example 4 for three pages.
                ' So pageNo > 1 means at least one page was normalized and page 1 is reselected.
                If oGdPicturePDF.GetPageCount() > 0 And pageNo > 1 Then oGdPicturePDF.SelectPage(1)
            End If
            ppb.DisplayFromGdPicturePDF(oGdPicturePDF)
        End If
        Return status
    End Function

    Public Sub closePDF()
        Try
            oGdPicturePDF.CloseDocument()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Renders one PDF page to a new image and returns its handle, or 0 if both render attempts
    ''' fail. The handle is not stored in p_CurrentImage, so the caller owns it and must release it.
    ''' </summary>
    Public Function returnImageFromPDF(ByVal intDPI As Int32, ByVal boolGrayscale As Boolean, ByVal intSoften As Integer, ByVal intPage As Integer, ByVal intThreshold As Integer, ByVal bcolor As System.Drawing.Color, ByVal tcolor As System.Drawing.Color, ByVal bchgcolor As Boolean) As Integer
        Dim pPicImage As Integer = 0
        oGdPicturePDF.SelectPage(intPage)
        oGdPicturePDF.NormalizePage()
        pPicImage = oGdPicturePDF.RenderPageToGdPictureImage(intDPI, True, 0)
        If pPicImage = 0 Then
            ' If rendering at the requested DPI gives no image, it retries at 100 DPI, so large
            ' DPI values still give some result.
            pPicImage = oGdPicturePDF.RenderPageToGdPictureImage(100, True, 0)
        End If
        If pPicImage <> 0 Then
            If boolGrayscale Then oGdPictureImaging.ConvertBitonalToGrayScale(pPicImage, intSoften)
            If bchgcolor Then
                'change colours if required
                Try
                    ' These tests compare the colour's Name text, which matches only colours made
                    ' from ARGB values. A named colour such as Color.Black has a different Name,
                    ' so it does not take the invert path.
                    If (bcolor.Name = "ff000000") And (tcolor.Name = "ffffffff") And (pUseMusicColour = True) Then
                        oGdPictureImaging.FxNegative(pPicImage)
                    Else
                        ' A threshold of 0 skips the white swap entirely; the rule for transparent
                        ' or background white is the same as in setTransparency.
                        If intThreshold > 0 Then
                            oGdPictureImaging.ConvertTo32BppPARGB(pPicImage)
                            If Not coloursDifferent(bcolor, Color.Black) Or (coloursDifferent(tcolor, Color.Black) And Not (tcolor = Color.Black)) Then
                                oGdPictureImaging.SwapColor(pPicImage, System.Drawing.Color.White, Color.Transparent, intThreshold)
                            Else
                                oGdPictureImaging.SwapColor(pPicImage, System.Drawing.Color.White, bcolor, intThreshold)
                            End If
                        End If

                        If bchgcolor Then
                            ' Black is recoloured only when the text colour is neither that Name
                            ' nor equal to Color.Black, so no swap is made that would leave the
                            ' image unchanged.
                            If (Not tcolor.Name = "ff000000") And (Not System.Drawing.Color.Black = tcolor) Then
                                oGdPictureImaging.SwapColor(pPicImage, System.Drawing.Color.Black, tcolor, 50)
                            End If
                        End If
                    End If

                Catch ex As Exception

                End Try
            End If
        End If
        Return pPicImage
    End Function

    ''' <summary>
    ''' Replaces the current image with a render of intPage but does not display it; the caller must
    ''' call RefreshImage or a display method.
    ''' </summary>
    Public Sub RenderDisplayfromPDF(ByVal intDPI As Int32, ByVal boolGrayscale As Boolean, ByVal intSoften As Integer, ByVal intPage As Integer)
        If Not p_CurrentImage = 0 Then oGdPictureImaging.ReleaseGdPictureImage(p_CurrentImage)
        oGdPicturePDF.SelectPage(intPage)
        p_CurrentImage = oGdPicturePDF.RenderPageToGdPictureImage(intDPI, True, 0)
        If p_CurrentImage = 0 Then p_CurrentImage = oGdPicturePDF.RenderPageToGdPictureImage(100, True, 0)
        If boolGrayscale Then oGdPictureImaging.ConvertBitonalToGrayScale(p_CurrentImage, intSoften)


    End Sub

    ''' <summary>
    ''' Renders whichever page the viewer is showing, so a document must be displayed in ppb as well
    ''' as loaded into oGdPicturePDF.
    ''' </summary>
    Public Function ImagefromPDF(ByVal intDPI As Int32, ByVal boolGrayscale As Boolean, ByVal intSoften As Integer) As Integer
        releaseImage()
        oGdPicturePDF.SelectPage(ppb.CurrentPage)
        p_CurrentImage = oGdPicturePDF.RenderPageToGdPictureImage(intDPI, True, 0)
        If p_CurrentImage = 0 Then p_CurrentImage = oGdPicturePDF.RenderPageToGdPictureImage(100, True, 0)
        If boolGrayscale Then oGdPictureImaging.ConvertBitonalToGrayScale(p_CurrentImage, intSoften)
        Return p_CurrentImage
    End Function

    Public Function ImagefromPDFPage(ByVal intDPI As Int32, ByVal boolGrayscale As Boolean, ByVal intSoften As Integer, ByVal intPage As Integer) As Integer
        releaseImage()
        oGdPicturePDF.SelectPage(intPage)
        p_CurrentImage = oGdPicturePDF.RenderPageToGdPictureImage(intDPI, True, 0)
        If p_CurrentImage = 0 Then p_CurrentImage = oGdPicturePDF.RenderPageToGdPictureImage(100, True, 0)
        If boolGrayscale Then oGdPictureImaging.ConvertBitonalToGrayScale(p_CurrentImage, intSoften)
        Return p_CurrentImage
    End Function


    ''' <summary>
    ''' Maps a rectangle from viewer page units to image pixels with separate scale factors for each
    ''' axis. Example: image width 2000 over PageWidth 1000 gives R = 2, so a left edge of 50 crops
    ''' from pixel 100.
    ''' </summary>
    Public Sub cropImage(ByVal rl As Int32, ByVal rt As Int32, ByVal rw As Int32, ByVal rh As Int32)
        Dim R As Double = oGdPictureImaging.GetWidth(p_CurrentImage) / ppb.PageWidth
        Dim Q As Double = oGdPictureImaging.GetHeight(p_CurrentImage) / ppb.PageHeight
        oGdPictureImaging.Crop(p_CurrentImage, (rl * R), (rt * Q), (rw * R), (rh * Q))
    End Sub

    Public Sub releaseImage()

        Try
            If p_CurrentImage <> 0 Then oGdPictureImaging.ReleaseGdPictureImage(p_CurrentImage)
            p_CurrentImage = 0
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loads an image from a stream and, if its longer side is over 2560, scales it to 2560 with
    ''' the aspect kept and overwrites strimage. Returns True only if it resized and saved as PNG,
    ''' JPEG or BMP. A square image is never resized, because both tests need one side strictly
    ''' longer.
    ''' </summary>
    Public Function resizeImgFile(ByVal ms As System.IO.MemoryStream, ByVal strimage As String) As Boolean
        Dim bImgResized As Boolean = False
        Dim bSuccess As Boolean = False

        Try
            p_CurrentImage = oGdPictureImaging.CreateGdPictureImageFromStream(ms)
            If p_CurrentImage <> 0 Then
                Dim intheight As Integer = oGdPictureImaging.GetHeight(p_CurrentImage)
                Dim intwidth As Integer = oGdPictureImaging.GetWidth(p_CurrentImage)
                If intheight > intwidth AndAlso intheight > 2560 Then
                    ' Example: 3000 high by 2000 wide becomes 2560 high by about 1707 wide.
                    oGdPictureImaging.ResizeHeightRatio(p_CurrentImage, 2560, Drawing2D.InterpolationMode.HighQualityBicubic)
                    bImgResized = True
                End If
                If intwidth > intheight AndAlso intwidth > 2560 Then
                    oGdPictureImaging.ResizeWidthRatio(p_CurrentImage, 2560, Drawing2D.InterpolationMode.HighQualityBicubic)
                    bImgResized = True
                End If
                If bImgResized Then
                    Dim strsaveext As String = IO.Path.GetExtension(strimage).ToLower

                    Select Case strsaveext
                        Case ".png"
                            oGdPictureImaging.SaveAsPNG(p_CurrentImage, strimage)
                            bSuccess = True
                        Case ".jpg", ".jpeg"
                            oGdPictureImaging.SaveAsJPEG(p_CurrentImage, strimage)
                            bSuccess = True
                        Case ".bmp"
                            oGdPictureImaging.SaveAsBMP(p_CurrentImage, strimage)
                            bSuccess = True
                    End Select


                End If
                ' The handle is freed here in every path where it loaded, so p_CurrentImage is 0
                ' when this method returns.
                oGdPictureImaging.ReleaseGdPictureImage(p_CurrentImage)
                p_CurrentImage = 0
            End If
        Catch ex As Exception

        End Try
        If bImgResized = False Then
            Return False
        Else
            Return bSuccess
        End If
    End Function

    ''' <summary>
    ''' Copies an image into strPicFolder, capped at 2560 on its longer side, and returns the file
    ''' name it used, or an empty string if loading fails. strext must be the exact ending of
    ''' strfilename, because that many characters are cut off to form the base name.
    ''' </summary>
    Public Function getImagename(ByVal strfilepath As String, ByVal strPicFolder As String, ByVal strfilename As String, ByVal strext As String) As String
        Dim imgname As String = ""
        p_CurrentImage = oGdPictureImaging.CreateGdPictureImageFromFile(strfilepath)
        Try
            If p_CurrentImage <> 0 Then
                Dim intheight As Integer = oGdPictureImaging.GetHeight(p_CurrentImage)
                Dim intwidth As Integer = oGdPictureImaging.GetWidth(p_CurrentImage)
                If intheight > intwidth AndAlso intheight > 2560 Then
                    oGdPictureImaging.ResizeHeightRatio(p_CurrentImage, 2560, Drawing2D.InterpolationMode.HighQualityBicubic)
                End If
                If intwidth > intheight AndAlso intwidth > 2560 Then
                    oGdPictureImaging.ResizeWidthRatio(p_CurrentImage, 2560, Drawing2D.InterpolationMode.HighQualityBicubic)
                End If

                Dim blnfilexists As Boolean = True
                Dim intcount As Int32 = 0
                Select Case strext.ToLower
                    ' PNG keeps its name and overwrites any file already there.
                    Case ".png"
                        imgname = strfilename
                        oGdPictureImaging.SaveAsPNG(p_CurrentImage, strPicFolder & "\" & imgname)
                    ' Only ".jpg" keeps JPEG; other extensions, ".jpeg" included, fall to the PNG
                    ' branch below.
                    Case ".jpg"
                        If My.Computer.FileSystem.FileExists(strPicFolder & "\" & strfilename) Then
                            imgname = Mid(strfilename, 1, strfilename.Length - strext.Length)
                            blnfilexists = True
                            intcount = 0
                            ' Counts up until a free name is found. Example: if photo.jpg and
                            ' photo_1.jpg exist, the image is saved as photo_2.jpg.
                            Do While blnfilexists
                                intcount = intcount + 1
                                If My.Computer.FileSystem.FileExists(strPicFolder & "\" & imgname & "_" & intcount.ToString & strext) = False Then
                                    imgname = imgname & "_" & intcount.ToString & strext
                                    blnfilexists = False
                                End If
                            Loop
                        Else
                            imgname = strfilename
                        End If
                        oGdPictureImaging.SaveAsJPEG(p_CurrentImage, strPicFolder & "\" & imgname)

                    Case Else
                        ' Any other format is stored as PNG under the same base name, with the
                        ' same numbered suffix when that name is taken.
                        imgname = Mid(strfilename, 1, strfilename.Length - strext.Length) & ".png"
                        If My.Computer.FileSystem.FileExists(strPicFolder & "\" & imgname) Then
                            imgname = Mid(strfilename, 1, strfilename.Length - strext.Length)
                            blnfilexists = True
                            intcount = 0
                            Do While blnfilexists
                                intcount = intcount + 1
                                If My.Computer.FileSystem.FileExists(strPicFolder & "\" & imgname & "_" & intcount.ToString & ".png") = False Then
                                    imgname = imgname & "_" & intcount.ToString & ".png"
                                    blnfilexists = False
                                End If
                            Loop
                        End If
                        oGdPictureImaging.SaveAsPNG(p_CurrentImage, strPicFolder & "\" & imgname)
                End Select


                oGdPictureImaging.ReleaseGdPictureImage(p_CurrentImage)
                p_CurrentImage = 0
            End If
        Catch ex As Exception

        End Try
        Return imgname
    End Function

    ''' <summary>
    ''' Caps the current image at 2560 on its longer side in place, so the image stays smaller after
    ''' the save, and then writes it as PNG.
    ''' </summary>
    Public Sub savePNG(ByVal imgPath As String)
        Try
            If p_CurrentImage <> 0 Then
                Dim intheight As Integer = oGdPictureImaging.GetHeight(p_CurrentImage)
                Dim intwidth As Integer = oGdPictureImaging.GetWidth(p_CurrentImage)
                If intheight > intwidth AndAlso intheight > 2560 Then
                    oGdPictureImaging.ResizeHeightRatio(p_CurrentImage, 2560, Drawing2D.InterpolationMode.HighQualityBicubic)
                End If
                If intwidth > intheight AndAlso intwidth > 2560 Then
                    oGdPictureImaging.ResizeWidthRatio(p_CurrentImage, 2560, Drawing2D.InterpolationMode.HighQualityBicubic)
                End If

                oGdPictureImaging.SaveAsPNG(p_CurrentImage, imgPath)

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loads and shows an image with no sizing or colour changes, replacing p_CurrentImage without
    ''' releasing the earlier handle.
    ''' </summary>
    Public Sub displaySingleImage(ByVal imgPath As String)
        pImagePath = imgPath
        ppb.BorderStyle = 0
        p_CurrentImage = oGdPictureImaging.CreateGdPictureImageFromFile(imgPath)
        If p_CurrentImage <> 0 Then ppb.DisplayFromGdPictureImage(p_CurrentImage)
        pdispType = 1

    End Sub

    ''' <summary>
    ''' Loads an image, applies the colour pipeline, shows it, records its pixel size, size in
    ''' inches and resolution in the public properties, and then fits it to the viewer.
    ''' </summary>
    Public Sub DisplaySinglePicImageDocked(ByVal imgPath As String, ByVal intThreshold As Integer, ByVal tcolor As System.Drawing.Color, ByVal bColor As System.Drawing.Color)
        pImagePath = imgPath
        ppb.BorderStyle = 0
        p_CurrentImage = oGdPictureImaging.CreateGdPictureImageFromFile(imgPath)
        If p_CurrentImage <> 0 Then
            'set any image colours
            Try
                ' Invert when the background and text Names match and UseMusicColour is on.
                ' Otherwise, make white transparent or swap it for the background colour when the
                ' threshold is above 0, and recolour black to the text colour when UseMusicColour
                ' is on.
                If (bColor.Name = "ff000000") And (tColor.Name = "ffffffff") And (pUseMusicColour = True) Then
                    oGdPictureImaging.FxNegative(p_CurrentImage)
                Else
                    If intThreshold > 0 Then
                        setTransparency(intThreshold, bColor, tColor)
                    End If
                    If pUseMusicColour = True Then
                        If Not tColor.Name = "ff000000" Then
                            setBlackColour(Color.Black, tColor)
                        End If
                    End If
                End If

            Catch ex As Exception

            End Try

            ppb.DisplayFromGdPictureImage(p_CurrentImage)
            pimgHeight = oGdPictureImaging.GetHeight(p_CurrentImage)
            pimgWidth = oGdPictureImaging.GetWidth(p_CurrentImage)
            pimgWidthInches = oGdPictureImaging.GetWidthInches(p_CurrentImage)
            pimgHeightInches = oGdPictureImaging.GetHeightInches(p_CurrentImage)
            ' Resolution values are truncated to Integer when stored.
            phRes = oGdPictureImaging.GetHorizontalResolution(p_CurrentImage)
            pvRes = oGdPictureImaging.GetVerticalResolution(p_CurrentImage)
        End If

        ppb.SetZoomFitViewer()

        pdispType = 1

    End Sub


    Public Sub displayPicImageFromFile(ByVal imgPath As String, ByVal intThreshold As Integer, ByVal tcolor As System.Drawing.Color, ByVal bColor As System.Drawing.Color, ByVal viewfit As Boolean)
        pImagePath = imgPath
        ppb.BorderStyle = 0
        ' The viewer first loads the file directly, then the handle is replaced by a separate
        ' imaging copy that gets the colour changes and is shown below.
        p_CurrentImage = ppb.DisplayFromFile(imgPath)
        p_CurrentImage = oGdPictureImaging.CreateGdPictureImageFromFile(imgPath)
        ' Sizing runs before recolouring, using the freshly loaded image's dimensions.
        setWidthbyImage(viewfit)
        If p_CurrentImage <> 0 Then
            'set any image colours
            Try
                If (bColor.Name = "ff000000") And (tColor.Name = "ffffffff") And (pUseMusicColour = True) Then
                    oGdPictureImaging.FxNegative(p_CurrentImage)
                Else
                    If intThreshold > 0 Then
                        setTransparency(intThreshold, bColor, tColor)
                    End If
                    If pUseMusicColour = True Then
                        If Not tColor.Name = "ff000000" Then
                            setBlackColour(Color.Black, tcolor)
                        End If
                    End If
                End If

            Catch ex As Exception

            End Try


            ppb.DisplayFromGdPictureImage(p_CurrentImage)
            pimgHeight = oGdPictureImaging.GetHeight(p_CurrentImage)
            pimgWidth = oGdPictureImaging.GetWidth(p_CurrentImage)
            pimgWidthInches = oGdPictureImaging.GetWidthInches(p_CurrentImage)
            pimgHeightInches = oGdPictureImaging.GetHeightInches(p_CurrentImage)
            phRes = oGdPictureImaging.GetHorizontalResolution(p_CurrentImage)
            pvRes = oGdPictureImaging.GetVerticalResolution(p_CurrentImage)
        End If
        pdispType = 1

    End Sub

    ''' <summary>
    ''' Same as displayPicImageFromFile without the first direct viewer load; the width and zoom are
    ''' set from the image before the colour pipeline runs.
    ''' </summary>
    Public Sub displayPicImage(ByVal imgPath As String, ByVal intThreshold As Integer, ByVal tcolor As System.Drawing.Color, ByVal bColor As System.Drawing.Color, ByVal viewfit As Boolean)
        pImagePath = imgPath
        ppb.BorderStyle = 0
        p_CurrentImage = oGdPictureImaging.CreateGdPictureImageFromFile(imgPath)
        setWidthbyImage(viewfit)
        If p_CurrentImage <> 0 Then
            'set any image colours
            Try
                If (bColor.Name = "ff000000") And (tColor.Name = "ffffffff") And (pUseMusicColour = True) Then
                    oGdPictureImaging.FxNegative(p_CurrentImage)
                Else
                    If intThreshold > 0 Then
                        setTransparency(intThreshold, bColor, tColor)
                    End If
                    If pUseMusicColour = True Then
                        If Not tColor.Name = "ff000000" Then
                            setBlackColour(Color.Black, tcolor)
                        End If
                    End If
                End If


            Catch ex As Exception

            End Try
            ppb.DisplayFromGdPictureImage(p_CurrentImage)
            pimgHeight = oGdPictureImaging.GetHeight(p_CurrentImage)
            pimgWidth = oGdPictureImaging.GetWidth(p_CurrentImage)
            pimgWidthInches = oGdPictureImaging.GetWidthInches(p_CurrentImage)
            pimgHeightInches = oGdPictureImaging.GetHeightInches(p_CurrentImage)
            phRes = oGdPictureImaging.GetHorizontalResolution(p_CurrentImage)
            pvRes = oGdPictureImaging.GetVerticalResolution(p_CurrentImage)
        End If

        pdispType = 1
    End Sub

    ''' <summary>
    ''' Loads and shows an image without sizing, colour changes or recorded dimensions.
    ''' </summary>
    Public Sub displayMaxImage(ByVal imgPath As String)
        pImagePath = imgPath
        ppb.BorderStyle = 0
        p_CurrentImage = oGdPictureImaging.CreateGdPictureImageFromFile(imgPath)
        If p_CurrentImage <> 0 Then ppb.DisplayFromGdPictureImage(p_CurrentImage)
        pdispType = 1

    End Sub

    ''' <summary>
    ''' Takes over an image handle made elsewhere, for example by returnImageFromPDF. releaseImage
    ''' and clearImage later release that handle.
    ''' </summary>
    Public Sub displayfromExternalImage(ByVal intImage As Integer)
        p_CurrentImage = intImage
        ppb.DisplayFromGdPictureImage(p_CurrentImage)
        pdispType = 1

    End Sub

    ''' <summary>
    ''' Adopts an external handle and runs the same colour pipeline as the file display methods
    ''' before showing it; it does not record dimensions.
    ''' </summary>
    Public Sub displayfromExternalImageColours(ByVal intImage As Integer, ByVal intThreshold As Integer, ByVal tcolor As System.Drawing.Color, ByVal bColor As System.Drawing.Color)
        p_CurrentImage = intImage
        'set any image colours
        Try
            If (bColor.Name = "ff000000") And (tColor.Name = "ffffffff") And (pUseMusicColour = True) Then
                oGdPictureImaging.FxNegative(p_CurrentImage)
            Else
                If intThreshold > 0 Then
                    setTransparency(intThreshold, bColor, tColor)
                End If
                If pUseMusicColour = True Then
                    If Not tColor.Name = "ff000000" Then
                        setBlackColour(Color.Black, tcolor)
                    End If
                End If
            End If
        Catch ex As Exception

        End Try

        ppb.DisplayFromGdPictureImage(p_CurrentImage)
        pdispType = 1
    End Sub


    ''' <summary>
    ''' Accepts only 90, 180 or 270; any other angle just redisplays the image unchanged.
    ''' </summary>
    Public Sub imgRotate(ByVal intAngle As Int32)
        If p_CurrentImage <> 0 Then
            Select Case intAngle
                Case 90
                    oGdPictureImaging.Rotate(p_CurrentImage, System.Drawing.RotateFlipType.Rotate90FlipNone)
                Case 180
                    oGdPictureImaging.Rotate(p_CurrentImage, System.Drawing.RotateFlipType.Rotate180FlipNone)
                Case 270
                    oGdPictureImaging.Rotate(p_CurrentImage, System.Drawing.RotateFlipType.Rotate270FlipNone)
            End Select

            ppb.DisplayFromGdPictureImage(p_CurrentImage)
        End If

    End Sub


    ''' <summary>
    ''' Runs the selected clean-ups in a fixed order: dot removal, hole-punch removal, deskew,
    ''' black-border crop, then brightness and contrast, and redisplays once at the end. Dot and
    ''' hole-punch removal run only on 1-bit images, so other bit depths skip them without error.
    ''' </summary>
    Public Sub ApplyImageFilters(ByVal bRemoveDots As Boolean, ByVal bRemoveholePunch As Boolean, ByVal bAutoDeskew As Boolean, ByVal bCropBlack As Boolean, ByVal intBrightness As Int32, ByVal intContrast As Int32)
        If p_CurrentImage <> 0 Then
            Try
                If bRemoveDots = True Then
                    If oGdPictureImaging.GetBitDepth(p_CurrentImage) = 1 Then
                        oGdPictureImaging.FxBitonalRemoveIsolatedDots2x2(p_CurrentImage)
                    End If
                End If

                If bRemoveholePunch = True Then
                    If oGdPictureImaging.GetBitDepth(p_CurrentImage) = 1 Then
                        oGdPictureImaging.RemoveHolePunch(p_CurrentImage)
                    End If
                End If
                If bAutoDeskew = True Then oGdPictureImaging.AutoDeskew(p_CurrentImage)
                If bCropBlack = True Then oGdPictureImaging.CropBlackBorders(p_CurrentImage)
                ' A value of 0 means no change, so the call is skipped.
                If Not intBrightness = 0 Then oGdPictureImaging.SetBrightness(p_CurrentImage, intBrightness)
                If Not intContrast = 0 Then oGdPictureImaging.SetContrast(p_CurrentImage, intContrast)
                ppb.DisplayFromGdPictureImage(p_CurrentImage)
            Catch ex As Exception

            End Try
        End If

    End Sub

    Public Sub AutoDeskewImage()
        If p_CurrentImage <> 0 Then
            Try
                oGdPictureImaging.AutoDeskew(p_CurrentImage)
                ppb.DisplayFromGdPictureImage(p_CurrentImage)
            Catch ex As Exception

            End Try
        End If

    End Sub
    Public Sub RefreshImage()
        If p_CurrentImage <> 0 Then
            ppb.DisplayFromGdPictureImage(p_CurrentImage)
        End If

    End Sub

    ''' <summary>
    ''' Crops to the rectangle the user drew on the viewer. The coordinates are already in document
    ''' pixels, so no scaling is needed, unlike cropImage. The selection is then cleared.
    ''' </summary>
    Public Sub imgCrop()
        Dim rt As Int32 = 0
        Dim rl As Int32 = 0
        Dim rw As Int32 = 0
        Dim rh As Int32 = 0
        If p_CurrentImage <> 0 Then
            ppb.GetRectCoordinatesOnDocument(rl, rt, rw, rh)
            oGdPictureImaging.Crop(p_CurrentImage, rl, rt, rw, rh)
            RefreshImage()
            ppb.ClearRect()
        End If
    End Sub

    ''' <summary>
    ''' Saves the area under the viewer's selection as a PNG capped at 2560 on its longer side, and
    ''' leaves the current image untouched. The returned number is a handle that has already been
    ''' released, so callers can only compare it with 0 to see whether a copy was made.
    ''' </summary>
    Public Function saveImageFromSelection(ByVal imgpath As String) As Integer
        Dim rt As Int32 = 0
        Dim rl As Int32 = 0
        Dim rw As Int32 = 0
        Dim rh As Int32 = 0
        Dim PicImage As Int32 = 0
        ppb.GetRectCoordinatesOnDocument(rl, rt, rw, rh)
        Try
            PicImage = oGdPictureImaging.CreateClonedGdPictureImageArea(p_CurrentImage, rl, rt, rw, rh)
        Catch ex As Exception
            PicImage = 0
        End Try
        Try
            If PicImage <> 0 Then
                Dim intheight As Integer = oGdPictureImaging.GetHeight(PicImage)
                Dim intwidth As Integer = oGdPictureImaging.GetWidth(PicImage)
                If intheight > intwidth AndAlso intheight > 2560 Then
                    oGdPictureImaging.ResizeHeightRatio(PicImage, 2560, Drawing2D.InterpolationMode.HighQualityBicubic)
                End If
                If intwidth > intheight AndAlso intwidth > 2560 Then
                    oGdPictureImaging.ResizeWidthRatio(PicImage, 2560, Drawing2D.InterpolationMode.HighQualityBicubic)
                End If

                oGdPictureImaging.SaveAsPNG(PicImage, imgpath)
                oGdPictureImaging.ReleaseGdPictureImage(PicImage)
            End If
        Catch ex As Exception
        End Try
        Return PicImage
    End Function

End Class
