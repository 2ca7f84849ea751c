' Draws text from a rich text box onto a GdViewer one page at a time, where pages are the runs of
' lines between "<Page Break>" marker lines. The constructor stores the viewer, colours, font
' family, style and starting size, then calcfsize shrinks MaxSize until every page fits, so one
' size serves all pages. DrawOnPicture finds the requested page, draws its lines at that size,
' colours listed lines differently and hands the bitmap to the viewer. Both methods move the rich
' text box's selection to read text and fonts, and Option Compare Text makes plain string
' comparisons here case-insensitive.
Option Compare Text
Imports GdPicture14
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D

Public Class TextToPictureBox
    Public Text As String = ""
    Public PictureBox As GdViewer = Nothing
    Public MaxSize As Single
    Public Font As String
    Public bgColor As Color
    Public foreColor As Color
    Public PixelFormat As System.Drawing.Imaging.PixelFormat = Imaging.PixelFormat.Format24bppRgb
    Public StringFormat As New Drawing.StringFormat()
    Public LayoutSizeF As SizeF
    Public BorderSize As Single = 4
    Public X As Integer = 10
    Public Y As Integer = 10
    Public CentreScreen As Boolean
    Dim rtfbox As RichTextBoxPrintCtrl
    Dim ffam As FontFamily
    Dim pbwidth As Integer
    Dim pbheight As Integer
    ''' <summary>
    ''' Line indices to draw in the chord colour; DrawOnPicture only searches it for lines no
    ''' greater than its last item.
    ''' </summary>
    Dim chlines As Collection
    Dim fstyle As FontStyle = FontStyle.Regular

    Public Property rtfctl As RichTextBoxPrintCtrl
        Get
            Return rtfbox
        End Get
        Set(value As RichTextBoxPrintCtrl)
            rtfbox = value
        End Set
    End Property

    ''' <summary>
    ''' Sets the measuring format to centred horizontally and bottom-aligned vertically; the public
    ''' constructor chains here first.
    ''' </summary>
    Private Sub New()
        StringFormat.Alignment = StringAlignment.Center
        StringFormat.LineAlignment = StringAlignment.Far
    End Sub
    Public Sub New(ByRef pb As GdViewer, ByVal bcolor As Color, ByVal maxfsize As Single, ByVal rtfctl As RichTextBoxPrintCtrl, _
                   ByVal fFamily As FontFamily, ByVal clines As Collection, ByVal userfstyle As FontStyle)
        Me.New()
        bgColor = bcolor
        PictureBox = pb
        PictureBox.BorderStyle = BorderStyle.FixedSingle
        ' The fitting area is 20 pixels smaller than the viewer in each direction.
        pbwidth = pb.Width - 20
        pbheight = pb.Height - 20
        LayoutSizeF = New SizeF(3000, 3000)
        MaxSize = maxfsize
        chlines = clines
        rtfbox = rtfctl
        ffam = fFamily
        fstyle = userfstyle
        ' A Bitmap needs positive dimensions, so a viewer 20 pixels or smaller skips fitting and
        ' keeps the given size.
        If pbwidth > 0 And pbheight > 0 Then
            calcfsize()
        End If

    End Sub
    ''' <summary>
    ''' Fits MaxSize to the largest page by measuring each page's text and lowering the size one
    ''' unit at a time until it fits.
    ''' </summary>
    Private Sub calcfsize()
        Dim lastmaxsize As Single = MaxSize
        Dim elen As Integer
        Dim sta As Integer
        Dim l As Integer = 1

        Dim progbmp As Bitmap = Nothing
        Dim progbar As Graphics = Nothing
        Try
            progbmp = New Bitmap(pbwidth, pbheight, PixelFormat)
            progbar = Graphics.FromImage(progbmp)
            Dim sft As Integer
            sta = 0
            Do While l <> 0
                ' InStr returns a 1-based position or 0; 0 marks the last page and ends the loop
                ' after this pass.
                l = InStr(l, rtfbox.Text, "<Page Break>", CompareMethod.Text)
                If l = 0 Then
                    elen = rtfbox.Lines.Length - 1
                Else
                    ' The page ends on the line before the marker line, and l moves past the
                    ' marker so the next search starts after it.
                    elen = rtfbox.GetLineFromCharIndex(l) - 1
                    l = l + "<page break>".Length
                End If
                rtfbox.SelectionStart = rtfbox.GetFirstCharIndexFromLine(sta)
                sft = rtfbox.GetFirstCharIndexFromLine(elen) + rtfbox.Lines(elen).Length
                rtfbox.SelectionLength = sft - rtfbox.SelectionStart
                Text = rtfbox.SelectedText
                ' World units give the size in the bitmap's own coordinates, matching the pixel
                ' bounds below.
                Dim sizinf As New System.Drawing.Font(ffam, MaxSize, fstyle, GraphicsUnit.World)
                Dim fsize As SizeF = progbar.MeasureString(Text, sizinf, LayoutSizeF, StringFormat)
                ' With a 500-pixel-wide viewer, pbwidth is 480, so text wider than 482 keeps
                ' shrinking the font.
                Do While fsize.Width > (pbwidth - 2) + BorderSize
                    MaxSize -= 1
                    sizinf.Dispose()
                    sizinf = New System.Drawing.Font(ffam, MaxSize, fstyle, GraphicsUnit.World)
                    fsize = progbar.MeasureString(Text, sizinf, LayoutSizeF, StringFormat)
                Loop
                Do While fsize.Height > (pbheight - 2) + BorderSize
                    MaxSize -= 1
                    sizinf.Dispose()
                    sizinf = New System.Drawing.Font(ffam, MaxSize, fstyle, GraphicsUnit.World)
                    fsize = progbar.MeasureString(Text, sizinf, LayoutSizeF, StringFormat)
                Loop
                sizinf.Dispose()
                ' MaxSize is never reset between pages, so it ends as the smallest size any page
                ' needed.
                If MaxSize < lastmaxsize Then
                    lastmaxsize = MaxSize
                Else
                    MaxSize = lastmaxsize
                End If
                ' Adding 2 skips the marker line so the next page starts on the line after it.
                sta = elen + 2

            Loop

        Catch

        Finally
            If progbar IsNot Nothing Then progbar.Dispose()
            If progbmp IsNot Nothing Then progbmp.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Draws page PageNo (1-based) at the fitted MaxSize, using colorChord for lines listed in
    ''' chlines and colorText for the rest.
    ''' </summary>
    Sub DrawOnPicture(ByVal PageNo As Integer, ByVal colorText As Color, ByVal colorChord As Color)
        Dim sta As Integer
        Dim elen As Integer
        Dim l As Integer = 1
        sta = 0
        Dim graph2 As Graphics = Nothing
        Dim sizinf As System.Drawing.Font = Nothing
        Try
            For i As Integer = 1 To PageNo
                l = InStr(l, rtfbox.Text, "<Page Break>", CompareMethod.Text)
                If l = 0 Then  'last page
                    elen = rtfbox.Lines.Length - 1
                    Exit For
                Else
                    If i = PageNo Then
                        elen = rtfbox.GetLineFromCharIndex(l) - 1
                    Else
                        sta = rtfbox.GetLineFromCharIndex(l) + 1
                        l = rtfbox.GetFirstCharIndexFromLine(sta)
                    End If
                End If
            Next
            rtfbox.SelectionStart = rtfbox.GetFirstCharIndexFromLine(sta)
            Dim sft = rtfbox.GetFirstCharIndexFromLine(elen) + rtfbox.Lines(elen).Length
            rtfbox.SelectionLength = sft - rtfbox.SelectionStart
            Text = rtfbox.SelectedText
            Dim userbitmap As New Bitmap(PictureBox.Width - 2, PictureBox.Height - 2, PixelFormat)
            PictureBox.ZoomMode = ViewerZoomMode.ZoomModeFitToViewer
            PictureBox.IgnoreDocumentResolution = True
            graph2 = Graphics.FromImage(userbitmap)
            graph2.Clear(bgColor)
            sizinf = New System.Drawing.Font(ffam, MaxSize, fstyle, GraphicsUnit.World)
            Dim csize As SizeF = graph2.MeasureString(Text, sizinf, LayoutSizeF, StringFormat)
            Y = 10
            Dim linesCount As Double
            ' Despite its name, this is the height per line, found by splitting the measured page
            ' height evenly over its lines.
            linesCount = ((csize.Height) / (elen + 1 - sta))
            For l = sta To elen


                Dim list As Boolean = False
                If rtfbox.Lines(l).ToString <> "<page break>" And
                    chlines.Count > 0 Then
                    ' Lines above the last chlines item skip the search and keep the text colour.
                    If l <= CInt(chlines(chlines.Count)) Then
                        For k As Integer = 1 To chlines.Count
                            If l = CInt(chlines(k)) Then
                                list = True
                                foreColor = colorChord
                                Exit For
                            End If
                        Next
                    End If
                End If
                If Not list Then
                    foreColor = colorText
                End If
                rtfbox.SelectionStart = rtfbox.GetFirstCharIndexFromLine(l)
                rtfbox.SelectionLength = rtfbox.Lines(l).Length
                sizinf.Dispose()
                ' SelectionFont is Nothing when the selected line mixes fonts, and then the plain
                ' style is used.
                If Not (rtfbox.SelectionFont Is Nothing) Then
                    If rtfbox.SelectionFont.Italic Then
                        ' FontStyle.Italic is combined with the user's style.
                        sizinf = New System.Drawing.Font(ffam, MaxSize, fstyle Or FontStyle.Italic, GraphicsUnit.World)
                    Else
                        sizinf = New System.Drawing.Font(ffam, MaxSize, fstyle, GraphicsUnit.World)
                    End If
                Else
                    sizinf = New System.Drawing.Font(ffam, MaxSize, fstyle, GraphicsUnit.World)
                End If
                Using textBrush As New SolidBrush(foreColor)
                    graph2.DrawString(rtfbox.Lines(l), sizinf, textBrush, X, Y)
                End Using
                ' Y is rounded to whole pixels at each step, so spacing can drift slightly over
                ' many lines.
                Y = CInt(Y + linesCount)
            Next

            PictureBox.DisplayFromBitmap(userbitmap)
        Catch

        Finally
            If sizinf IsNot Nothing Then sizinf.Dispose()
            If graph2 IsNot Nothing Then graph2.Dispose()
        End Try
    End Sub

End Class
