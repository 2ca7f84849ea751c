Imports GdPicture14

Namespace Ocr

    ''' <summary>
    ''' One OCR run over a rendered page: the page image (ImageId) given to the OCR engine, and the
    ''' result the engine made of it (OcrResultId, from RunOCR). Close releases the page image.
    ''' </summary>
    Public Class Document
        Private m_ocr As GdPictureOCR

        Public Property ImageId As Integer
        Public Property OcrResultId As String = ""

        Public Sub New(ByVal ocr As GdPictureOCR)
            m_ocr = ocr
        End Sub

        ''' <summary>
        ''' True when the last run gave a result and ended with status OK.
        ''' </summary>
        Public ReadOnly Property HasOcr As Boolean
            Get
                If String.IsNullOrEmpty(OcrResultId) Then Return False
                Return m_ocr.GetStat() = GdPictureStatus.OK
            End Get
        End Property

        ''' <summary>
        ''' The text the engine read, asked of it by result id; empty without a result.
        ''' </summary>
        Public ReadOnly Property OCRResult As String
            Get
                If Not HasOcr Then Return ""
                Return m_ocr.GetOCRResultText(OcrResultId)
            End Get
        End Property

        Public Sub Close()
            If ImageId <> 0 Then
                Dim gdp As New GdPictureImaging
                gdp.ReleaseGdPictureImage(ImageId)
                ImageId = 0
            End If
            OcrResultId = ""
        End Sub
    End Class

End Namespace
