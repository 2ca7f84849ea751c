' Stand-in for GdPicture14's GdPictureImaging, which can't be had here: images kept by id as
' System.Drawing bitmaps, with the load, save, rotate, crop, resize, colour and scanner calls the
' program makes. The scanner (TWAIN/WIA) is a device: one stand-in source that yields a blank page.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices

Namespace GdPicture14

    Public Class GdPictureImaging
        Implements IDisposable
        Private Const ScannerName As String = "Stand-in scanner (blank page)"
        Private mSourceOpen As Boolean
        Private mScanDpi As Integer = 200

#Region "Create, release, save"
        ''' <summary>Images live in ImageStore by id until released, so the object itself holds nothing to free.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        Public Function CreateGdPictureImageFromFile(ByVal path As String) As Integer
            Return ImageStore.Add(ImageStore.LoadFile(path))
        End Function

        Public Function CreateGdPictureImageFromStream(ByVal stream As Stream) As Integer
            Try
                stream.Position = 0
                Using img As Image = Image.FromStream(stream)
                    Return ImageStore.Add(ImageStore.Copy32(img))
                End Using
            Catch ex As Exception
                Return 0
            End Try
        End Function

        Public Function CreateClonedGdPictureImage(ByVal imageId As Integer) As Integer
            Dim bmp As Bitmap = ImageStore.GetImage(imageId)
            If bmp Is Nothing Then Return 0
            Return ImageStore.Add(ImageStore.Copy32(bmp))
        End Function

        Public Function CreateClonedGdPictureImageArea(ByVal imageId As Integer, ByVal left As Integer, ByVal top As Integer, ByVal width As Integer, ByVal height As Integer) As Integer
            Dim bmp As Bitmap = ImageStore.GetImage(imageId)
            If bmp Is Nothing Then Return 0
            Dim r As Rectangle = Rectangle.Intersect(New Rectangle(left, top, width, height), New Rectangle(0, 0, bmp.Width, bmp.Height))
            If r.Width <= 0 OrElse r.Height <= 0 Then Return 0
            Return ImageStore.Add(CropCopy(bmp, r))
        End Function

        Public Function ReleaseGdPictureImage(ByVal imageId As Integer) As GdPictureStatus
            Return If(ImageStore.Release(imageId), GdPictureStatus.OK, GdPictureStatus.InvalidParameter)
        End Function

        Public Function SaveAsPNG(ByVal imageId As Integer, ByVal path As String) As GdPictureStatus
            Return SaveAs(imageId, path, ImageFormat.Png)
        End Function

        Public Function SaveAsJPEG(ByVal imageId As Integer, ByVal path As String) As GdPictureStatus
            Return SaveAs(imageId, path, ImageFormat.Jpeg)
        End Function

        Public Function SaveAsBMP(ByVal imageId As Integer, ByVal path As String) As GdPictureStatus
            Return SaveAs(imageId, path, ImageFormat.Bmp)
        End Function

        Private Function SaveAs(ByVal imageId As Integer, ByVal path As String, ByVal fmt As ImageFormat) As GdPictureStatus
            Dim bmp As Bitmap = ImageStore.GetImage(imageId)
            If bmp Is Nothing Then Return GdPictureStatus.InvalidParameter
            Try
                If fmt.Equals(ImageFormat.Png) Then
                    bmp.Save(ImageStore.FixPath(path), fmt)
                Else
                    ' JPEG and BMP hold no alpha: transparent parts go white.
                    Using flat As Bitmap = Flatten(bmp)
                        flat.Save(ImageStore.FixPath(path), fmt)
                    End Using
                End If
                Return GdPictureStatus.OK
            Catch ex As Exception
                Return GdPictureStatus.GenericError
            End Try
        End Function

        Public Function SaveAsByteArray(ByVal imageId As Integer, ByRef data As Byte(), ByRef dataSize As Integer, ByVal format As DocumentFormat, ByVal quality As Integer) As GdPictureStatus
            Dim bmp As Bitmap = ImageStore.GetImage(imageId)
            If bmp Is Nothing Then Return GdPictureStatus.InvalidParameter
            Using ms As New MemoryStream
                Select Case format
                    Case DocumentFormat.DocumentFormatPNG
                        bmp.Save(ms, ImageFormat.Png)
                    Case DocumentFormat.DocumentFormatBMP
                        Using flat As Bitmap = Flatten(bmp) : flat.Save(ms, ImageFormat.Bmp) : End Using
                    Case Else
                        Using flat As Bitmap = Flatten(bmp)
                            Dim codec As ImageCodecInfo = Array.Find(ImageCodecInfo.GetImageEncoders(), Function(c) c.FormatID = ImageFormat.Jpeg.Guid)
                            Dim ep As New EncoderParameters(1)
                            ep.Param(0) = New EncoderParameter(Encoder.Quality, CLng(Math.Max(1, Math.Min(100, quality))))
                            flat.Save(ms, codec, ep)
                        End Using
                End Select
                data = ms.ToArray()
                dataSize = data.Length
            End Using
            Return GdPictureStatus.OK
        End Function

        Private Shared Function Flatten(ByVal bmp As Bitmap) As Bitmap
            Dim flat As New Bitmap(bmp.Width, bmp.Height, PixelFormat.Format24bppRgb)
            flat.SetResolution(bmp.HorizontalResolution, bmp.VerticalResolution)
            Using g As Graphics = Graphics.FromImage(flat)
                g.Clear(Color.White)
                g.DrawImage(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
            End Using
            Return flat
        End Function
#End Region

#Region "Size and resolution"
        Public Function GetWidth(ByVal imageId As Integer) As Integer
            Dim bmp As Bitmap = ImageStore.GetImage(imageId)
            Return If(bmp Is Nothing, 0, bmp.Width)
        End Function

        Public Function GetHeight(ByVal imageId As Integer) As Integer
            Dim bmp As Bitmap = ImageStore.GetImage(imageId)
            Return If(bmp Is Nothing, 0, bmp.Height)
        End Function

        Public Function GetHorizontalResolution(ByVal imageId As Integer) As Single
            Dim bmp As Bitmap = ImageStore.GetImage(imageId)
            Return If(bmp Is Nothing, 0, bmp.HorizontalResolution)
        End Function

        Public Function GetVerticalResolution(ByVal imageId As Integer) As Single
            Dim bmp As Bitmap = ImageStore.GetImage(imageId)
            Return If(bmp Is Nothing, 0, bmp.VerticalResolution)
        End Function

        Public Function GetWidthInches(ByVal imageId As Integer) As Single
            Dim bmp As Bitmap = ImageStore.GetImage(imageId)
            Return If(bmp Is Nothing, 0, bmp.Width / bmp.HorizontalResolution)
        End Function

        Public Function GetHeightInches(ByVal imageId As Integer) As Single
            Dim bmp As Bitmap = ImageStore.GetImage(imageId)
            Return If(bmp Is Nothing, 0, bmp.Height / bmp.VerticalResolution)
        End Function

        Public Function SetHorizontalResolution(ByVal imageId As Integer, ByVal dpi As Single) As GdPictureStatus
            Dim bmp As Bitmap = ImageStore.GetImage(imageId)
            If bmp Is Nothing OrElse dpi <= 0 Then Return GdPictureStatus.InvalidParameter
            bmp.SetResolution(dpi, bmp.VerticalResolution)
            Return GdPictureStatus.OK
        End Function

        Public Function SetVerticalResolution(ByVal imageId As Integer, ByVal dpi As Single) As GdPictureStatus
            Dim bmp As Bitmap = ImageStore.GetImage(imageId)
            If bmp Is Nothing OrElse dpi <= 0 Then Return GdPictureStatus.InvalidParameter
            bmp.SetResolution(bmp.HorizontalResolution, dpi)
            Return GdPictureStatus.OK
        End Function

        ''' <summary>Every stored image is 32-bit ARGB (see ImageStore.Copy32).</summary>
        Public Function GetBitDepth(ByVal imageId As Integer) As Integer
            Dim bmp As Bitmap = ImageStore.GetImage(imageId)
            Return If(bmp Is Nothing, 0, Image.GetPixelFormatSize(bmp.PixelFormat))
        End Function
#End Region

#Region "Geometry"
        Public Function Rotate(ByVal imageId As Integer, ByVal rotation As RotateFlipType) As GdPictureStatus
            Dim bmp As Bitmap = ImageStore.GetImage(imageId)
            If bmp Is Nothing Then Return GdPictureStatus.InvalidParameter
            bmp.RotateFlip(rotation)
            Return GdPictureStatus.OK
        End Function

        Public Function Crop(ByVal imageId As Integer, ByVal left As Integer, ByVal top As Integer, ByVal width As Integer, ByVal height As Integer) As GdPictureStatus
            Dim bmp As Bitmap = ImageStore.GetImage(imageId)
            If bmp Is Nothing Then Return GdPictureStatus.InvalidParameter
            Dim r As Rectangle = Rectangle.Intersect(New Rectangle(left, top, width, height), New Rectangle(0, 0, bmp.Width, bmp.Height))
            If r.Width <= 0 OrElse r.Height <= 0 Then Return GdPictureStatus.InvalidParameter
            ImageStore.Replace(imageId, CropCopy(bmp, r))
            Return GdPictureStatus.OK
        End Function

        Private Shared Function CropCopy(ByVal bmp As Bitmap, ByVal r As Rectangle) As Bitmap
            Dim res As New Bitmap(r.Width, r.Height, PixelFormat.Format32bppArgb)
            res.SetResolution(bmp.HorizontalResolution, bmp.VerticalResolution)
            Using g As Graphics = Graphics.FromImage(res)
                g.DrawImage(bmp, New Rectangle(0, 0, r.Width, r.Height), r, GraphicsUnit.Pixel)
            End Using
            Return res
        End Function

        Public Function Resize(ByVal imageId As Integer, ByVal newWidth As Integer, ByVal newHeight As Integer, ByVal interpolation As InterpolationMode) As GdPictureStatus
            Dim bmp As Bitmap = ImageStore.GetImage(imageId)
            If bmp Is Nothing OrElse newWidth <= 0 OrElse newHeight <= 0 Then Return GdPictureStatus.InvalidParameter
            Dim res As New Bitmap(newWidth, newHeight, PixelFormat.Format32bppArgb)
            res.SetResolution(bmp.HorizontalResolution, bmp.VerticalResolution)
            Using g As Graphics = Graphics.FromImage(res)
                g.InterpolationMode = interpolation
                g.DrawImage(bmp, New Rectangle(0, 0, newWidth, newHeight))
            End Using
            ImageStore.Replace(imageId, res)
            Return GdPictureStatus.OK
        End Function

        Public Function ResizeHeightRatio(ByVal imageId As Integer, ByVal newHeight As Integer, ByVal interpolation As InterpolationMode) As GdPictureStatus
            Dim bmp As Bitmap = ImageStore.GetImage(imageId)
            If bmp Is Nothing Then Return GdPictureStatus.InvalidParameter
            Return Resize(imageId, Math.Max(1, CInt(bmp.Width * newHeight / bmp.Height)), newHeight, interpolation)
        End Function

        Public Function ResizeWidthRatio(ByVal imageId As Integer, ByVal newWidth As Integer, ByVal interpolation As InterpolationMode) As GdPictureStatus
            Dim bmp As Bitmap = ImageStore.GetImage(imageId)
            If bmp Is Nothing Then Return GdPictureStatus.InvalidParameter
            Return Resize(imageId, newWidth, Math.Max(1, CInt(bmp.Height * newWidth / bmp.Width)), interpolation)
        End Function

        ''' <summary>
        ''' Finds the page's skew as the angle (within 10 degrees, in tenths) at which its dark
        ''' pixels fall into the sharpest rows, and turns the page back by it; uncovered corners are
        ''' white.
        ''' </summary>
        Public Function AutoDeskew(ByVal imageId As Integer) As GdPictureStatus
            Dim bmp As Bitmap = ImageStore.GetImage(imageId)
            If bmp Is Nothing Then Return GdPictureStatus.InvalidParameter
            Dim stp As Integer = Math.Max(1, Math.Max(bmp.Width, bmp.Height) \ 600)
            Dim dark As New List(Of Point)
            For y As Integer = 0 To bmp.Height - 1 Step stp
                For x As Integer = 0 To bmp.Width - 1 Step stp
                    Dim c As Color = bmp.GetPixel(x, y)
                    If c.A > 127 AndAlso c.GetBrightness() < 0.5F Then dark.Add(New Point(x, y))
                Next
            Next
            Dim best As Double = 0, bestScore As Double = -1
            For i As Integer = 0 To 200
                ' 0, -0.1, 0.1, -0.2 ... degrees: of equally sharp angles the smallest wins.
                Dim tenth As Integer = If(i Mod 2 = 0, i \ 2, -(i + 1) \ 2)
                Dim a As Double = tenth * Math.PI / 1800, rows((2 * bmp.Width + bmp.Height) \ stp + 1) As Integer
                For Each p As Point In dark
                    rows(CInt((p.Y * Math.Cos(a) - p.X * Math.Sin(a) + bmp.Width) / stp)) += 1
                Next
                Dim score As Double = rows.Sum(Function(n) CDbl(n) * n)
                If score > bestScore Then bestScore = score : best = tenth / 10.0
            Next
            If best = 0 Then Return GdPictureStatus.OK
            Dim res As New Bitmap(bmp.Width, bmp.Height, PixelFormat.Format32bppArgb)
            res.SetResolution(bmp.HorizontalResolution, bmp.VerticalResolution)
            Using g As Graphics = Graphics.FromImage(res)
                g.Clear(Color.White)
                g.InterpolationMode = InterpolationMode.HighQualityBicubic
                g.TranslateTransform(bmp.Width / 2.0F, bmp.Height / 2.0F)
                g.RotateTransform(CSng(-best))
                g.DrawImage(bmp, -bmp.Width / 2.0F, -bmp.Height / 2.0F, bmp.Width, bmp.Height)
            End Using
            ImageStore.Replace(imageId, res)
            Return GdPictureStatus.OK
        End Function

        ' Clean-up filters: the stand-in leaves the image as it is.

        Public Function CropBlackBorders(ByVal imageId As Integer) As GdPictureStatus
            Return Exists(imageId)
        End Function

        Public Function RemoveHolePunch(ByVal imageId As Integer) As GdPictureStatus
            Return Exists(imageId)
        End Function

        Public Function FxBitonalRemoveIsolatedDots2x2(ByVal imageId As Integer) As GdPictureStatus
            Return Exists(imageId)
        End Function

        ''' <summary>Stored images already have more than one bit per pixel.</summary>
        Public Function ConvertBitonalToGrayScale(ByVal imageId As Integer, ByVal soften As Integer) As GdPictureStatus
            Return Exists(imageId)
        End Function

        ''' <summary>
        ''' Only checks that the id exists and leaves the bitmap's pixel format as it is, unlike
        ''' GdPicture, which converts the pixels to premultiplied 32-bit ARGB.
        ''' </summary>
        Public Function ConvertTo32BppPARGB(ByVal imageId As Integer) As GdPictureStatus
            Return Exists(imageId)
        End Function

        Private Shared Function Exists(ByVal imageId As Integer) As GdPictureStatus
            Return If(ImageStore.GetImage(imageId) Is Nothing, GdPictureStatus.InvalidParameter, GdPictureStatus.OK)
        End Function
#End Region

#Region "Colour"
        ''' <summary>percent from -100 to 100 shifts every channel by that share of full scale.</summary>
        Public Function SetBrightness(ByVal imageId As Integer, ByVal percent As Single) As GdPictureStatus
            Dim b As Single = percent / 100.0F
            Return ApplyMatrix(imageId, New ColorMatrix(New Single()() {
                New Single() {1, 0, 0, 0, 0}, New Single() {0, 1, 0, 0, 0}, New Single() {0, 0, 1, 0, 0},
                New Single() {0, 0, 0, 1, 0}, New Single() {b, b, b, 0, 1}}))
        End Function

        ''' <summary>percent from -100 to 100 stretches (or flattens) the channels around mid grey.</summary>
        Public Function SetContrast(ByVal imageId As Integer, ByVal percent As Single) As GdPictureStatus
            Dim c As Single = Math.Max(0.0F, 1.0F + percent / 100.0F)
            Dim t As Single = 0.5F * (1.0F - c)
            Return ApplyMatrix(imageId, New ColorMatrix(New Single()() {
                New Single() {c, 0, 0, 0, 0}, New Single() {0, c, 0, 0, 0}, New Single() {0, 0, c, 0, 0},
                New Single() {0, 0, 0, 1, 0}, New Single() {t, t, t, 0, 1}}))
        End Function

        Public Function FxNegative(ByVal imageId As Integer) As GdPictureStatus
            Return ApplyMatrix(imageId, New ColorMatrix(New Single()() {
                New Single() {-1, 0, 0, 0, 0}, New Single() {0, -1, 0, 0, 0}, New Single() {0, 0, -1, 0, 0},
                New Single() {0, 0, 0, 1, 0}, New Single() {1, 1, 1, 0, 1}}))
        End Function

        Private Shared Function ApplyMatrix(ByVal imageId As Integer, ByVal cm As ColorMatrix) As GdPictureStatus
            Dim bmp As Bitmap = ImageStore.GetImage(imageId)
            If bmp Is Nothing Then Return GdPictureStatus.InvalidParameter
            Dim res As New Bitmap(bmp.Width, bmp.Height, PixelFormat.Format32bppArgb)
            res.SetResolution(bmp.HorizontalResolution, bmp.VerticalResolution)
            Using g As Graphics = Graphics.FromImage(res), ia As New ImageAttributes()
                ia.SetColorMatrix(cm)
                g.DrawImage(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height), 0, 0, bmp.Width, bmp.Height, GraphicsUnit.Pixel, ia)
            End Using
            ImageStore.Replace(imageId, res)
            Return GdPictureStatus.OK
        End Function

        ''' <summary>Pixels whose channels all lie within tolerance percent (0-100, of half the scale) of colorFrom become colorTo.</summary>
        Public Function SwapColor(ByVal imageId As Integer, ByVal colorFrom As Color, ByVal colorTo As Color, ByVal tolerance As Integer) As GdPictureStatus
            Dim bmp As Bitmap = ImageStore.GetImage(imageId)
            If bmp Is Nothing Then Return GdPictureStatus.InvalidParameter
            Dim maxDiff As Integer = CInt(Math.Max(0, Math.Min(100, tolerance)) * 128 / 100)
            Dim rect As New Rectangle(0, 0, bmp.Width, bmp.Height)
            Dim data As BitmapData = bmp.LockBits(rect, ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb)
            Dim px(bmp.Width * bmp.Height - 1) As Integer
            For y As Integer = 0 To bmp.Height - 1
                Marshal.Copy(data.Scan0 + y * data.Stride, px, y * bmp.Width, bmp.Width)
            Next
            Dim target As Integer = colorTo.ToArgb()
            For i As Integer = 0 To px.Length - 1
                Dim p As Integer = px(i)
                If ((p >> 24) And 255) = 0 Then Continue For
                If Math.Abs(((p >> 16) And 255) - colorFrom.R) <= maxDiff AndAlso Math.Abs(((p >> 8) And 255) - colorFrom.G) <= maxDiff AndAlso Math.Abs((p And 255) - colorFrom.B) <= maxDiff Then
                    px(i) = target
                End If
            Next
            For y As Integer = 0 To bmp.Height - 1
                Marshal.Copy(px, y * bmp.Width, data.Scan0 + y * data.Stride, bmp.Width)
            Next
            bmp.UnlockBits(data)
            Return GdPictureStatus.OK
        End Function
#End Region

#Region "Scanner: one stand-in source that yields a blank white page"
        Private Function BlankPage() As Integer
            If Not mSourceOpen Then Return 0
            Dim dpi As Integer = If(mScanDpi > 0, mScanDpi, 200)
            ' A4 portrait at the resolution asked.
            Dim bmp As New Bitmap(CInt(8.27 * dpi), CInt(11.69 * dpi), PixelFormat.Format32bppArgb)
            bmp.SetResolution(dpi, dpi)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
            End Using
            Return ImageStore.Add(bmp)
        End Function

        Public Function TwainGetSourceCount(ByVal hwnd As IntPtr) As Integer
            Return 1
        End Function

        Public Function TwainGetSourceName(ByVal hwnd As IntPtr, ByVal index As Integer) As String
            Return If(index = 1, ScannerName, "")
        End Function

        Public Function TwainOpenSource(ByVal hwnd As IntPtr, ByVal sourceName As String) As Boolean
            mSourceOpen = (sourceName = ScannerName)
            Return mSourceOpen
        End Function

        ''' <summary>
        ''' Returns True without doing anything, as do the next two setters. GdPicture passes these
        ''' settings to the open TWAIN source; here BlankPage makes the same page whatever they are.
        ''' </summary>
        Public Function TwainSetHideUI(ByVal hide As Boolean) As Boolean
            Return True
        End Function

        Public Function TwainSetIndicators(ByVal show As Boolean) As Boolean
            Return True
        End Function

        Public Function TwainSetModalUI(ByVal modal As Boolean) As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Stored only for BlankPage and accepted at any value, where zero or below gives 200 dpi.
        ''' For example, 300 gives an A4 page of CInt(8.27 * 300) = 2481 by CInt(11.69 * 300) = 3507
        ''' pixels.
        ''' </summary>
        Public Function TwainSetResolution(ByVal dpi As Integer) As Boolean
            mScanDpi = dpi
            Return True
        End Function

        ''' <summary>
        ''' The pixel type is ignored, and so is the bit depth in the next setter. BlankPage always
        ''' yields a white 32-bit ARGB page, whereas GdPicture acquires in the type and depth asked
        ''' of the source.
        ''' </summary>
        Public Function TwainSetPixelType(ByVal pixelType As TwainPixelType) As Boolean
            Return True
        End Function

        Public Function TwainSetBitDepth(ByVal bitDepth As Integer) As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Shows no dialog and only reports whether a source is open, whereas GdPicture opens the
        ''' source's own settings dialog.
        ''' </summary>
        Public Function TwainShowSetupDialogSource(ByVal hwnd As IntPtr) As Boolean
            Return mSourceOpen
        End Function

        Public Function TwainAcquireToGdPictureImage(ByVal hwnd As IntPtr) As Integer
            Return BlankPage()
        End Function

        Public Function TwainCloseSource() As Boolean
            mSourceOpen = False
            Return True
        End Function

        Public Function TwainUnloadSourceManager(ByVal hwnd As IntPtr) As Boolean
            mSourceOpen = False
            Return True
        End Function

        Public Sub TwainLogStop()
        End Sub

        Public Function WiaGetSourceCount() As Integer
            Return 1
        End Function

        Public Function WiaGetSourceName(ByVal index As Integer) As String
            Return If(index = 1, ScannerName, "")
        End Function

        ''' <summary>
        ''' Gives "Scanner" for any index, including ones past the single source.
        ''' </summary>
        Public Function WiaGetSourceType(ByVal index As Integer) As String
            Return "Scanner"
        End Function

        Public Function WiaGetSourceID(ByVal index As Integer) As String
            Return If(index = 1, "standin-scanner-1", "")
        End Function

        Public Function WiaOpenSource(ByVal sourceId As String) As Boolean
            mSourceOpen = (sourceId = "standin-scanner-1")
            Return mSourceOpen
        End Function

        ''' <summary>
        ''' The intent is ignored: the page is blank white whatever intent is set.
        ''' </summary>
        Public Function WiaSetImageIntent(ByVal intent As WiaImageIntent) As GdPictureStatus
            Return GdPictureStatus.OK
        End Function

        Public Function WiaSetHorizontalResolution(ByVal dpi As Integer) As GdPictureStatus
            mScanDpi = dpi
            Return GdPictureStatus.OK
        End Function

        ''' <summary>
        ''' Writes the same mScanDpi as the horizontal setter, so whichever of the two is called
        ''' last sets both axes. GdPicture keeps the two resolutions apart.
        ''' </summary>
        Public Function WiaSetVerticalResolution(ByVal dpi As Integer) As GdPictureStatus
            mScanDpi = dpi
            Return GdPictureStatus.OK
        End Function

        ''' <summary>
        ''' The feeder choice is ignored. Each acquire yields a page while a source is open, so a
        ''' loop that acquires until 0 comes back runs until the source is closed.
        ''' </summary>
        Public Function WiaSelectFeeder(ByVal useFeeder As Boolean) As GdPictureStatus
            Return GdPictureStatus.OK
        End Function

        Public Function WiaAcquireToGdPictureImage() As Integer
            Return BlankPage()
        End Function

        Public Function WiaCloseSource() As GdPictureStatus
            mSourceOpen = False
            Return GdPictureStatus.OK
        End Function
#End Region

    End Class

End Namespace
