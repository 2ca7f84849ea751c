' Builds a small "go to page" image and hands it to the owning full-screen window as a page link.
' The image has a page icon in its left half and the selected page number in its right half, drawn
' in the user's annotation colour and shown in the gdV viewer. Choosing a page sets curText and
' JumpMarkTag, redraws the image and then inserts the link. Font, colour and size changes are
' saved to CurrentUser and trigger a redraw. On closing, the form disposes the image and, if the
' owner is still inserting a jump, returns the owner to select mode.
Imports GdPicture14
Imports System.Drawing.Imaging

Public Class InsertGoTo
    ''' <summary>
    ''' Holds the page text of the last selection; gdV_Click compares it with cbPages.Text so the
    ''' same link can be dropped again after deselectImage has cleared curBitMap.
    ''' </summary>
    Public JumpMarkTag As String = ""

    Dim fFamily As FontFamily
    ''' <summary>
    ''' Stays False while fillFonts fills and selects in cbFont, so cbFont_SelectedIndexChanged
    ''' ignores that selection; both branches of fillFonts set it True afterwards.
    ''' </summary>
    Dim mbfirst As Boolean = False
    ''' <summary>
    ''' Starting font size, in world units, for DrawOnPicture's fitting loops. Those loops only
    ''' lower it, and only setimgSize raises it, when the slider grows.
    ''' </summary>
    Dim maxfsize As Single = 72
    Dim PixelFormat As PixelFormat
    Dim StringFormat As StringFormat
    Dim LayoutSizeF As SizeF
    Dim BorderSize As Single
    Dim X, Y As Integer
    Dim CentreScreen As Boolean
    Dim pbwidth, pbheight As Integer
    Dim fstyle As FontStyle
    Dim curText As String = "1"
    Dim intsize As Integer
    Public curBitMap As Bitmap
    Dim curLabel As Label

    ''' <summary>
    ''' Any exception is swallowed, including one from a missing Owner, so closing is never blocked.
    ''' </summary>
    Private Sub InsertGoTo_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If curBitMap IsNot Nothing Then
            Try
                curBitMap.Dispose()
            Catch ex As Exception
            End Try
        End If

        Try
            If Me.Owner.Name = "FullScreenNew2" Then
                If CType(Me.Owner, FullScreenNew2).mbInsertingPJump Then
                    CType(Me.Owner, FullScreenNew2).gotoSelectMode(CType(Me.Owner, FullScreenNew2).tsbSelect)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub InsertGoTo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        setLicence(gdV)

        If CurrentUser.MusicColour Then gdV.BackColor = CurrentUser.userRTFColour.BackColour

        settablelayout(TableLayoutPanel1, 1)

        fillFonts()

        PixelFormat = PixelFormat.Format24bppRgb
        StringFormat = New StringFormat()
        StringFormat.Alignment = StringAlignment.Center
        StringFormat.LineAlignment = StringAlignment.Far
        BorderSize = 2
        maxfsize = 110
        X = 0
        Y = 0
        fstyle = FontStyle.Regular

        ' The saved slider value is restored, but intsize and the viewer size start at the
        ' slider-10 layout: a 55 px square doubled to 110 px wide. Nothing is drawn until a page
        ' is selected.
        Me.tbar.Value = CurrentUser.GotoPageSize
        intsize = 10
        Me.gdV.Width = 110
        Me.gdV.Height = 55
    End Sub

    ''' <summary>
    ''' Lists every installed family and records the index of the last one whose name matches the
    ''' saved font. If none matches, it falls back to Arial and leaves no item selected.
    ''' </summary>
    Private Sub fillFonts()
        Dim oFonts As New System.Drawing.Text.InstalledFontCollection
        Dim mintLastFont As Integer = -1

        fFamily = CurrentUser.GotoPageFont
        mbfirst = False

        For Each foFamily As System.Drawing.FontFamily In oFonts.Families
            cbFont.Items.Add(foFamily.Name)
            If foFamily.Name = fFamily.Name Then
                mintLastFont = cbFont.Items.Count - 1
            End If
        Next

        If mintLastFont < 0 Then
            mbfirst = True
            fFamily = New FontFamily("Arial")
        Else
            fFamily = New FontFamily(fFamily.Name)
            cbFont.SelectedIndex = mintLastFont
            cbFont.Text = fFamily.Name
            mbfirst = True
        End If
    End Sub

    ''' <summary>
    ''' Resizes cbPages so it holds exactly "1" to intmax. For example, with five items, intmax 3
    ''' and index 4 selected, the selection moves to 0 and two items are removed. Adding items to an
    ''' unselected list selects the first, which raises cbPages_SelectedIndexChanged and so draws
    ''' and inserts a link.
    ''' </summary>
    Public Sub checkPages(ByVal intmax As Integer)
        Try

        If cbPages.Items.Count > intmax Then
            If cbPages.SelectedIndex >= intmax Then
                cbPages.SelectedIndex = 0
            End If
            Do Until cbPages.Items.Count <= intmax
                cbPages.Items.RemoveAt(cbPages.Items.Count - 1)
            Loop
        End If

        If cbPages.Items.Count < intmax Then
            For intI = cbPages.Items.Count + 1 To intmax
                cbPages.Items.Add(intI.ToString)
            Next
            If cbPages.SelectedIndex < 0 Then cbPages.SelectedIndex = 0

        End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub deselectImage()

        If curBitMap IsNot Nothing Then
            curBitMap = Nothing
        End If

    End Sub

    ''' <summary>
    ''' For a slider value v, the icon half is 55*v/10 px square. For example, v = 14 gives 77 px
    ''' high and a 154 px wide viewer. maxfsize is reset only when v grows, because DrawOnPicture
    ''' can only shrink it. Each call also saves the size to CurrentUser.
    ''' </summary>
    Private Sub setimgSize()

        If curText = "" Then Return
        If intsize < Me.tbar.Value Then
            maxfsize = 55 * (Me.tbar.Value / 10)
        End If
        intsize = Me.tbar.Value
        CurrentUser.GotoPageSize = intsize
        CurrentUser.savePageNoSize()

        gdV.CloseDocument()
        gdV.Clear()
        gPixelH = 55 * (intsize / 10)
        gPixelW = 55 * (intsize / 10)
        gdV.Width = gPixelW * 2
        gdV.Height = gPixelH
        gdV.PageBordersPenSize = 0
        gdV.BorderStyle = BorderStyle.None
        curBitMap = DrawOnPicture()
    End Sub

    Private Sub tsbClose_Click(sender As Object, e As EventArgs) Handles tsbClose.Click
        Me.Close()
    End Sub

    Private Sub btnColour_Click(sender As Object, e As EventArgs) Handles btnColour.Click
        Dim OldColour As Color
        Dim NewColour As Color
        If ColorDialog1.ShowDialog.Equals(Windows.Forms.DialogResult.OK) Then
            OldColour = CurrentUser.DropAnnotColor
            NewColour = ColorDialog1.Color
            CurrentUser.DropAnnotColor = ColorDialog1.Color
            CurrentUser.saveAnnotColour()
            btnColour.BackColor = CurrentUser.DropAnnotColor

            Try
                curBitMap = DrawOnPicture()
            Catch ex As Exception
            End Try
        End If
    End Sub


    Private Sub tbar_MouseUp(sender As Object, e As MouseEventArgs) Handles tbar.MouseUp
        setimgSize()
    End Sub

    Private Sub btnminus_Click(sender As Object, e As EventArgs) Handles btnminus.Click
        If tbar.Value > 1 Then
            tbar.Value -= 1
            setimgSize()
        End If
    End Sub

    Private Sub btnPlus_Click(sender As Object, e As EventArgs) Handles btnPlus.Click
        If tbar.Value < 20 Then
            tbar.Value += 1
            setimgSize()
        End If
    End Sub

    ''' <summary>
    ''' The font is fitted by stepping maxfsize down one unit at a time, first until the measured
    ''' text width is at most pbwidth - 2 and then until its height is at most pbheight - 2. The
    ''' reduced size persists in maxfsize for the next draw.
    ''' </summary>
    Private Function DrawOnPicture() As Bitmap
        Dim objBitmap As Bitmap
        Dim objGraphics As Graphics
        Dim objFont As Font
        Dim objSize As SizeF
        Dim maxFontSize As Single = maxfsize

        pbwidth = gdV.Width / 2
        pbheight = gdV.Height
        Me.gdV.Clear()
        Try
            objBitmap = New Bitmap(gdV.Width, pbheight, PixelFormat)
            objGraphics = Graphics.FromImage(objBitmap)
            ' This first font is built from the family name, while the loops below use the
            ' FontFamily object itself.
            objFont = New Font(Me.fFamily.Name, maxfsize, fstyle, GraphicsUnit.World)
            objSize = objGraphics.MeasureString(curText, objFont, LayoutSizeF, StringFormat)

            Do While Not objSize.Width <= (Me.pbwidth - 2)
                maxfsize -= 1
                objFont.Dispose()
                objFont = New Font(Me.fFamily, maxfsize, fstyle, GraphicsUnit.World)
                objSize = objGraphics.MeasureString(curText, objFont, LayoutSizeF, StringFormat)
            Loop
            Do While Not objSize.Height <= (Me.pbheight - 2)
                maxfsize -= 1
                objFont.Dispose()
                objFont = New Font(Me.fFamily, maxfsize, fstyle, GraphicsUnit.World)
                objSize = objGraphics.MeasureString(curText, objFont, LayoutSizeF, StringFormat)
            Loop

            If Me.maxfsize < maxFontSize Then
                maxFontSize = Me.maxfsize
            Else
                Me.maxfsize = maxFontSize
            End If

            objGraphics.Clear(CurrentUser.userRTFColour.BackColour)

            ' This X is replaced further down; only Y is used for the text. Y centres the text
            ' vertically and adds 2 px.
            X = CInt((Me.pbwidth - objSize.Width) \ 2)
            Y = CInt((Me.pbheight - objSize.Height) \ 2 + 2)
            ' The icon fills the left half with a 5 px margin on each side.
            objGraphics.DrawImage(My.Resources.gotopage, New Rectangle(5, (5), pbwidth - 10, pbheight - 10))
            ' Centres the text within the right half. For example, pbwidth 55 and a text width of
            ' 31 give X = 55 + 24 \ 2 = 67.
            X = CInt(Me.pbwidth + (Me.pbwidth - objSize.Width) \ 2)
            objFont.Dispose()
            objFont = New Font(Me.fFamily, maxfsize, fstyle, GraphicsUnit.World)

            objGraphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            objGraphics.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
            objGraphics.CompositingQuality = Drawing2D.CompositingQuality.HighQuality

            Using brush1 As New SolidBrush(CurrentUser.DropAnnotColor)
                objGraphics.DrawString(curText, objFont, brush1, X, Y)
            End Using
            objFont.Dispose()


            Dim pen1 As New Pen(CurrentUser.DropAnnotColor, 2)

            ' The border spans both halves, using the 2 px pen in the annotation colour.
            objGraphics.DrawRectangle(pen1, 0, 0, 2 * pbwidth - 1, pbheight - 1)
            pen1.Dispose()
            ' The same bitmap is shown in the viewer and returned; callers keep it in curBitMap,
            ' which the Closing handler disposes.
            gdV.DisplayFromBitmap(objBitmap)
            objGraphics.Dispose()

            gPixelH = gdV.Height
            gPixelW = gdV.Width
            Return objBitmap
        Catch ex As Exception
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' When the slider is at 10, the image is redrawn at the current viewer size and setimgSize is
    ''' skipped, so the size is not saved again.
    ''' </summary>
    Private Sub cbPages_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbPages.SelectedIndexChanged
        curText = cbPages.Text
        JumpMarkTag = curText
        If tbar.Value <> 10 Then
            setimgSize()
        Else
            curBitMap = DrawOnPicture()
        End If

        InsertPjumpmark()
    End Sub

    ''' <summary>
    ''' Only a FullScreenNew2 owner receives the link, as the page text. The colour button is
    ''' refreshed whenever a bitmap exists.
    ''' </summary>
    Private Sub InsertPjumpmark()
        If curBitMap IsNot Nothing Then
            Select Case Me.Owner.Name
                Case "FullScreenNew2"
                    CType(Me.Owner, FullScreenNew2).insertpageLink(curText)
            End Select
            btnColour.BackColor = CurrentUser.DropAnnotColor
        End If
    End Sub
    ''' <summary>
    ''' Fonts that lack the current style, which Load sets to Regular, are refused with a message,
    ''' and the saved font is left unchanged.
    ''' </summary>
    Private Sub cbFont_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbFont.SelectedIndexChanged

        If mbfirst Then
            Dim newFamily As New FontFamily(cbFont.SelectedItem.ToString)
            If Not newFamily.IsStyleAvailable(fstyle) Then
                ShowMessageBox(getLangMessage("The selected font has no regular style and cannot be used for page numbers."), getLangMessage("Error"), "OK", "")
                Return
            End If
            fFamily = newFamily
            DrawOnPicture()
            CurrentUser.GotoPageFont = fFamily
            CurrentUser.savePageNoFont()
        End If

    End Sub
    Private Sub tsbHelp_Click(sender As Object, e As EventArgs) Handles tsbHelp.Click
        Dim strhelp As String = "This annotation lets you 'jump' to another page by clicking on it." + vbNewLine +
        "Select the page you want to go to, then drop the annotation in place." + vbNewLine + vbNewLine +
        "Change the colour and size. To insert the same link again without changing the page selection, click on the image and drop on the page again."
        Dim strURL As String = "https://help.example/articles/go-to-page-video"
        Dim q As New QuickHelp(strhelp, "", "Watch a video on this feature", strURL, True)
        q.ShowDialog()

    End Sub

    ''' <summary>
    ''' Re-inserts the link only after curBitMap has been cleared and while the page selection still
    ''' matches the last inserted tag.
    ''' </summary>
    Private Sub gdV_Click(sender As Object, e As EventArgs) Handles gdV.Click
        If curBitMap Is Nothing AndAlso JumpMarkTag = cbPages.Text Then
            If tbar.Value <> 10 Then
                setimgSize()
            Else
                curBitMap = DrawOnPicture()
            End If
            InsertPjumpmark()
        End If
    End Sub
End Class
