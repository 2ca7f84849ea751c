' Stand-in for the GdPicture14 imaging SDK, which can't be had here: the enums, status codes and
' licence class the program names, the image store shared by every imaging object, and the
' poppler-utils runner used for PDF pages.
Imports System.Diagnostics
Imports System.IO

Namespace GdPicture14

    Public Enum GdPictureStatus
        OK = 0
        GenericError = 1
        InvalidParameter = 2
        FileNotFound = 3
        UnsupportedFormat = 4
    End Enum

    Public Enum DocumentFormat
        DocumentFormatUNKNOWN = 0
        DocumentFormatBMP = 1
        DocumentFormatJPEG = 2
        DocumentFormatPNG = 3
    End Enum

    Public Enum DocumentType
        DocumentTypeUnknown = 0
        DocumentTypeBitmap = 1
        DocumentTypePDF = 2
    End Enum

    Public Enum ViewerZoomMode
        ZoomModeCustom = 0
        ZoomMode100 = 1
        ZoomModeFitToViewer = 2
        ZoomModeWidthViewer = 3
        ZoomModeHeightViewer = 4
        ' Older names the program also uses.
        ZoomModeActualSize = ZoomMode100
        ViewerZoomModeFitBoth = ZoomModeFitToViewer
    End Enum

    Public Enum ViewerMouseMode
        MouseModeDefault = 0
        MouseModeAreaSelection = 1
        MouseModePan = 2
        MouseModeMagnifyingGlass = 3
        MouseModeAnnotationEditor = 4
        mode_none = 5
        mode_selectandpan = 6
        ViewerMouseDrawRec = MouseModeAreaSelection
    End Enum

    Public Enum ViewerMouseWheelMode
        MouseWheelModeNone = 0
        MouseWheelModeVerticalScroll = 1
        MouseWheelModeZoom = 2
    End Enum

    Public Enum ViewerDocumentAlignment
        DocumentAlignmentTopLeft = 0
        DocumentAlignmentTopCenter = 1
        DocumentAlignmentMiddleCenter = 2
        dalign_Center = DocumentAlignmentMiddleCenter
        viewerCenter = DocumentAlignmentMiddleCenter
    End Enum

    Public Enum ViewerDocumentPosition
        DocumentPositionTopLeft = 0
        DocumentPositionTopCenter = 1
        DocumentPositionMiddleCenter = 2
    End Enum

    Public Enum DisplayQuality
        DisplayQualityLow = 0
        DisplayQualityHigh = 4
    End Enum

    Public Enum MouseButton
        MouseButtonNone = 0
        MouseButtonLeft = 1
        MouseButtonRight = 2
    End Enum

    Public Enum PageDisplayMode
        SinglePageView = 0
        MultiplePagesView = 1
    End Enum

    Public Enum TextAlignment
        TextAlignmentNear = 0
        TextAlignmentCenter = 1
        TextAlignmentFar = 2
    End Enum

    Public Enum ThumbnailAlignment
        ThumbnailAlignmentHorizontal = 0
        ThumbnailAlignmentVertical = 2
    End Enum

    Public Enum OCRContext
        OCRContextDocument = 0
    End Enum

    Public Enum OCRLanguage
        ENGLISH = 0
        FRENCH = 2
        GERMAN = 3
    End Enum

    Public Enum OCRMode
        OCRDefault = 0
        OCROneLinePerRegion = 1
    End Enum

    Public Enum TwainPixelType
        TWPT_BW = 0
        TWPT_GRAY = 1
        TWPT_RGB = 2
    End Enum

    Public Enum WiaImageIntent
        wiaIntentNone = 0
        wiaIntentImageTypeColor = 1
        wiaIntentImageTypeGrayscale = 2
        wiaIntentImageTypeText = 4
    End Enum

    ''' <summary>The program registers a key here; the stand-in needs none, so the call does nothing and keeps nothing.</summary>
    Public Class LicenseManager
        Public Function RegisterKEY(ByVal key As String) As Boolean
            Return True
        End Function
    End Class

    ''' <summary>Images by id, shared by every GdPictureImaging, GdPicturePDF and GdViewer, as the program passes ids between them.</summary>
    Friend Module ImageStore
        Private ReadOnly mImages As New Dictionary(Of Integer, Bitmap)
        Private mNextId As Integer = 0

        ''' <summary>Stores bmp (taken over, not copied) and returns its new id (never 0).</summary>
        Function Add(ByVal bmp As Bitmap) As Integer
            If bmp Is Nothing Then Return 0
            mNextId += 1
            mImages(mNextId) = bmp
            Return mNextId
        End Function

        Function GetImage(ByVal id As Integer) As Bitmap
            Dim bmp As Bitmap = Nothing
            mImages.TryGetValue(id, bmp)
            Return bmp
        End Function

        Sub Replace(ByVal id As Integer, ByVal bmp As Bitmap)
            Dim old As Bitmap = GetImage(id)
            mImages(id) = bmp
            If old IsNot Nothing AndAlso old IsNot bmp Then old.Dispose()
        End Sub

        Function Release(ByVal id As Integer) As Boolean
            Dim bmp As Bitmap = GetImage(id)
            If bmp Is Nothing Then Return False
            mImages.Remove(id)
            bmp.Dispose()
            Return True
        End Function

        ''' <summary>A 32-bit ARGB copy that keeps the resolution, so every stored image can be drawn on and recoloured.</summary>
        Function Copy32(ByVal src As Image) As Bitmap
            Dim bmp As New Bitmap(src.Width, src.Height, Imaging.PixelFormat.Format32bppArgb)
            Dim hr As Single = src.HorizontalResolution, vr As Single = src.VerticalResolution
            If hr < 1 OrElse vr < 1 Then hr = 96 : vr = 96
            bmp.SetResolution(hr, vr)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.DrawImage(src, New Rectangle(0, 0, src.Width, src.Height))
            End Using
            Return bmp
        End Function

        ''' <summary>Loads an image file without keeping it locked; Nothing when it can't be read.</summary>
        Function LoadFile(ByVal path As String) As Bitmap
            Try
                path = FixPath(path)
                If Not File.Exists(path) Then Return Nothing
                Using ms As New MemoryStream(File.ReadAllBytes(path)), img As Image = Image.FromStream(ms)
                    Return Copy32(img)
                End Using
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>The program builds paths with "\"; on this system they are turned into "/".</summary>
        Function FixPath(ByVal path As String) As String
            If path Is Nothing Then Return ""
            If IO.Path.DirectorySeparatorChar = "/"c Then path = path.Replace("\"c, "/"c)
            Return path
        End Function

        ''' <summary>Runs a poppler-utils program and returns what it wrote, or Nothing when it failed.</summary>
        Function RunTool(ByVal exe As String, ByVal args As String) As String
            Try
                Dim psi As New ProcessStartInfo(exe, args)
                psi.UseShellExecute = False
                psi.RedirectStandardOutput = True
                psi.RedirectStandardError = True
                psi.CreateNoWindow = True
                psi.StandardOutputEncoding = Text.Encoding.UTF8
                Using p As Process = Process.Start(psi)
                    Dim errTask = p.StandardError.ReadToEndAsync()
                    Dim output As String = p.StandardOutput.ReadToEnd()
                    p.WaitForExit()
                    If p.ExitCode <> 0 Then Return Nothing
                    Return output
                End Using
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Function Quote(ByVal s As String) As String
            Return """" & s.Replace("""", "\""") & """"
        End Function
    End Module

End Namespace
