' Stand-in for GdPicture14's GdPicturePDF and GdPictureOCR, which can't be had here. PDF pages are
' counted, rendered and read through Debian's poppler-utils (pdfinfo, pdftoppm, pdftotext). The OCR
' engine is a plain stand-in that finds no text, so the program's own no-text path runs.
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions

Namespace GdPicture14

    Public Class GdPicturePDF
        Private mPath As String = ""
        Private mPageSizes As New List(Of SizeF)
        Private mPage As Integer = 0

        Public Function LoadFromFile(ByVal path As String, ByVal loadInMemory As Boolean) As GdPictureStatus
            CloseDocument()
            path = ImageStore.FixPath(path)
            If Not File.Exists(path) Then Return GdPictureStatus.FileNotFound
            Dim info As String = ImageStore.RunTool("pdfinfo", ImageStore.Quote(path))
            If info Is Nothing Then Return GdPictureStatus.UnsupportedFormat
            Dim m As Match = Regex.Match(info, "^Pages:\s+(\d+)", RegexOptions.Multiline)
            If Not m.Success OrElse CInt(m.Groups(1).Value) < 1 Then Return GdPictureStatus.UnsupportedFormat
            Dim count As Integer = CInt(m.Groups(1).Value)
            ' Each page's size in points.
            Dim sizes As String = ImageStore.RunTool("pdfinfo", "-f 1 -l " & count & " " & ImageStore.Quote(path))
            For Each pm As Match In Regex.Matches(If(sizes, ""), "^Page\s+\d+\s+size:\s+([\d.]+)\s+x\s+([\d.]+)", RegexOptions.Multiline)
                mPageSizes.Add(New SizeF(Single.Parse(pm.Groups(1).Value, CultureInfo.InvariantCulture), Single.Parse(pm.Groups(2).Value, CultureInfo.InvariantCulture)))
            Next
            Do While mPageSizes.Count < count
                mPageSizes.Add(New SizeF(612, 792))
            Loop
            mPath = path
            mPage = 1
            Return GdPictureStatus.OK
        End Function

        Public Function CloseDocument() As GdPictureStatus
            mPath = ""
            mPageSizes.Clear()
            mPage = 0
            Return GdPictureStatus.OK
        End Function

        Public Function GetPageCount() As Integer
            Return mPageSizes.Count
        End Function

        Public Function SelectPage(ByVal page As Integer) As GdPictureStatus
            If page < 1 OrElse page > mPageSizes.Count Then Return GdPictureStatus.InvalidParameter
            mPage = page
            Return GdPictureStatus.OK
        End Function

        ''' <summary>Page size in points (1/72 inch).</summary>
        Friend Function PageSize(ByVal page As Integer) As SizeF
            If page < 1 OrElse page > mPageSizes.Count Then Return SizeF.Empty
            Return mPageSizes(page - 1)
        End Function

        ''' <summary>Pages are drawn as they come; there is nothing to normalize.</summary>
        Public Function NormalizePage() As GdPictureStatus
            Return If(mPage > 0, GdPictureStatus.OK, GdPictureStatus.GenericError)
        End Function

        ''' <summary>Renders the selected page at dpi into a new image of the shared store; 0 when it fails.</summary>
        Public Function RenderPageToGdPictureImage(ByVal dpi As Single, ByVal renderFormFields As Boolean, Optional ByVal rotation As Integer = 0) As Integer
            Return ImageStore.Add(RenderPage(mPage, dpi))
        End Function

        Public Function RenderPageToGdPictureImageEx(ByVal dpi As Single, Optional ByVal renderFormFields As Boolean = True) As Integer
            Return ImageStore.Add(RenderPage(mPage, dpi))
        End Function

        Friend Function RenderPage(ByVal page As Integer, ByVal dpi As Single) As Bitmap
            If mPath = "" OrElse page < 1 OrElse page > mPageSizes.Count OrElse dpi <= 0 Then Return Nothing
            Dim prefix As String = Path.Combine(Path.GetTempPath(), "gdpdf_" & Guid.NewGuid().ToString("N"))
            Dim r As String = CInt(dpi).ToString(CultureInfo.InvariantCulture)
            Try
                If ImageStore.RunTool("pdftoppm", "-r " & r & " -f " & page & " -l " & page & " -singlefile -png " & ImageStore.Quote(mPath) & " " & ImageStore.Quote(prefix)) Is Nothing Then Return Nothing
                Dim bmp As Bitmap = ImageStore.LoadFile(prefix & ".png")
                If bmp IsNot Nothing Then bmp.SetResolution(CInt(dpi), CInt(dpi))
                Return bmp
            Finally
                Try : File.Delete(prefix & ".png") : Catch : End Try
            End Try
        End Function

        Public Function GetPageText() As String
            If mPage = 0 Then Return ""
            Return TextOf("")
        End Function

        ''' <summary>The text inside an area of the selected page, given in inches from its top-left corner.</summary>
        Public Function GetPageTextArea(ByVal left As Single, ByVal top As Single, ByVal width As Single, ByVal height As Single) As String
            If mPage = 0 Then Return ""
            ' At -r 72 pdftotext's crop box is in points.
            Return TextOf(String.Format(CultureInfo.InvariantCulture, "-r 72 -x {0} -y {1} -W {2} -H {3} ", CInt(left * 72), CInt(top * 72), CInt(Math.Ceiling(width * 72)), CInt(Math.Ceiling(height * 72))))
        End Function

        Public Function PageHasText() As Boolean
            Return mPage > 0 AndAlso TextOf("").Trim() <> ""
        End Function

        Private Function TextOf(ByVal area As String) As String
            Dim t As String = ImageStore.RunTool("pdftotext", area & "-layout -enc UTF-8 -f " & mPage & " -l " & mPage & " " & ImageStore.Quote(mPath) & " -")
            If t Is Nothing Then Return ""
            ' Lines as the program's text boxes expect them; no trailing page break.
            Return t.Replace(vbFormFeed, "").Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf).TrimEnd()
        End Function
    End Class

    ''' <summary>No OCR engine is available: every run ends with OK and a result that holds no text.</summary>
    Public Class GdPictureOCR
        Implements IDisposable

        Private mResults As New Dictionary(Of String, String)
        Private mImage As Integer

        Public Property ResourceFolder As String = ""
        Public Property Context As OCRContext
        Public Property OCRMode As OCRMode
        Public Property CharacterSet As String = ""

        Public Function SetImage(ByVal imageId As Integer) As GdPictureStatus
            mImage = imageId
            Return If(ImageStore.GetImage(imageId) Is Nothing, GdPictureStatus.InvalidParameter, GdPictureStatus.OK)
        End Function

        Public Function AddLanguage(ByVal language As OCRLanguage) As GdPictureStatus
            Return GdPictureStatus.OK
        End Function

        Public Function ResetSelectedDictionaries() As GdPictureStatus
            Return GdPictureStatus.OK
        End Function

        Public Function SetROI(ByVal left As Integer, ByVal top As Integer, ByVal width As Integer, ByVal height As Integer) As GdPictureStatus
            Return GdPictureStatus.OK
        End Function

        ''' <summary>Returns the id of a result that holds no text.</summary>
        Public Function RunOCR() As String
            Dim id As String = Guid.NewGuid().ToString("N")
            mResults(id) = ""
            Return id
        End Function

        Public Function GetOCRResultText(ByVal resultId As String) As String
            Dim t As String = ""
            mResults.TryGetValue(If(resultId, ""), t)
            Return t
        End Function

        Public Function GetStat() As GdPictureStatus
            Return GdPictureStatus.OK
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            mResults.Clear()
        End Sub
    End Class

End Namespace
