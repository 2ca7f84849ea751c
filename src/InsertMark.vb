Imports GdPicture14

Public Class InsertMark

    ''' <summary>
    ''' Holds the text of the last picked or typed mark. ClickHandlerText and CustomChanged set it
    ''' to the same value as curText.
    ''' </summary>
    Public JumpMarkTag As String = ""

    Private fFamily As FontFamily
    ''' <summary>
    ''' Gates cbFont_SelectedIndexChanged. fillFonts sets the combo's SelectedIndex while this is
    ''' still False, so the restored font is not redrawn or saved again during load.
    ''' </summary>
    Private mbfirst As Boolean = False
    ''' <summary>
    ''' Starting font size, in world units, for DrawOnPicture. The size search there only lowers it,
    ''' so a reduced size carries over to later draws until setimgSize raises it again.
    ''' </summary>
    Private maxfsize As Single = 72.0
    Private PixelFormat As Imaging.PixelFormat
    Private StringFormat As StringFormat
    Private LayoutSizeF As SizeF
    Private BorderSize As Single
    Private X As Integer
    Private Y As Integer
    Private CentreScreen As Boolean
    Private pbwidth As Integer
    Private pbheight As Integer
    Private fstyle As System.Drawing.FontStyle
    Private curText As String = ""
    Private intsize As Integer
    ''' <summary>
    ''' Last bitmap returned by DrawOnPicture. It is disposed when the mark is redrawn and when the
    ''' form closes.
    ''' </summary>
    Public curBitMap As Bitmap
    Private curLabel As Label



    Private Sub InsertSymbol_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Dispose failures are ignored so that the owner below still gets switched back to select
        ' mode.
        If (curBitMap) IsNot Nothing Then
            Try
                curBitMap.Dispose()
            Catch ex As Exception
            End Try
        End If
        Try
            ' If Owner is Nothing, the NullReferenceException is caught and the close goes ahead.
            If Owner.Name = "FullScreenNew2" Then
                If CType(Owner, FullScreenNew2).mbInsertingMarks = True Then
                    CType(Owner, FullScreenNew2).gotoSelectMode(CType(Owner, FullScreenNew2).tsbSelect)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    'Form load procedure
    Private Sub symbols_Load(sender As Object, e As EventArgs) Handles Me.Load

        AFmodule.settoolstrip(ToolStrip1)

        Label1.ForeColor = CurrentUser.controlForeColour
        Label2.ForeColor = CurrentUser.controlForeColour
        flpChords.BackColor = CurrentUser.controlBackColour
        GdViewerEx.setLicence(gdV)

        If CurrentUser.MusicColour = True Then
            gdV.BackColor = CurrentUser.controlBackColour
        End If

        ' The preview pane stays hidden until a mark is picked or typed.
        scMain.Panel2Collapsed = True

        fillFonts()

        Me.PixelFormat = Imaging.PixelFormat.Format24bppRgb
        Me.StringFormat = New StringFormat


        With Me.StringFormat
            .Alignment = System.Drawing.StringAlignment.Center
            ' The mark is centred horizontally and aligned to the far (bottom) edge of its layout
            ' box.
            .LineAlignment = System.Drawing.StringAlignment.Far
        End With
        Me.BorderSize = 2
        ' Overrides the field's initial 72 for this form's first drawing.
        maxfsize = 110
        Me.X = 0
        Me.Y = 0
        fstyle = FontStyle.Regular

        ' Only the numbered and letter types build their grid at load. Custom (2) waits until its
        ' toolbar button is pressed.
        Select Case CurrentUser.MarkNo
            Case 0, 1
                drawCells()
        End Select

        tbar.Value = CurrentUser.Mark0Size

        ' Baseline slider value, at which the preview is 55 x 55 pixels. setimgSize compares
        ' against it to detect growth.
        intsize = 10

        gdV.Width = 55
        gdV.Height = 55

    End Sub

    'Fill combobox with fonts
    Private Sub fillFonts()
        Dim fontsCollection As New System.Drawing.Text.InstalledFontCollection()
        Dim idx As Integer = -1
        fFamily = CurrentUser.MarkFont
        mbfirst = False
        For Each font As FontFamily In fontsCollection.Families
            Me.cbFont.Items.Add(font.Name)
            ' Remembers the position of the stored font, if it is installed, so it can be
            ' reselected.
            If (font.Name = fFamily.Name) Then idx = cbFont.Items.Count - 1
        Next

        ' If the stored font is not installed, the code falls back to Arial and leaves the combo
        ' unselected.
        If idx < 0 Then
            mbfirst = True
            fFamily = New FontFamily("Arial")
        Else
            fFamily = New FontFamily(fFamily.Name)
            ' Setting the index raises SelectedIndexChanged, which does nothing here because
            ' mbfirst is still False.
            cbFont.SelectedIndex = idx
            cbFont.Text = fFamily.Name
            mbfirst = True
        End If

    End Sub
    Public Sub deselectImage()
        If curBitMap IsNot Nothing Then
            ' Only the reference is dropped here; the preview pane is then hidden.
            curBitMap = Nothing
        End If
        If scMain.Panel2Collapsed = False Then
            scMain.Panel2Collapsed = True
        End If
    End Sub

    'resize image
    Private Sub setimgSize()
        ' Does nothing until a mark has been chosen, so moving the slider first only changes the
        ' slider.
        If curText <> "" Then
            ' When the size grows, the font ceiling is reset to the new box height. For example,
            ' going from 10 to 14 gives 55 * 1.4 = 77. When the size shrinks, the old ceiling is
            ' kept, and DrawOnPicture shrinks the font to fit.
            If intsize < tbar.Value Then
                maxfsize = 55 * (tbar.Value / 10)
            End If
            intsize = tbar.Value
            CurrentUser.Mark0Size = intsize
            CurrentUser.saveMark0Size()
            gdV.CloseDocument()
            gdV.Clear()
            ' The box is square and scales with the slider: 55 pixels per 10 steps, so a value of
            ' 20 gives 110 pixels.
            gPixelH = (55 * (intsize / 10))
            gPixelW = (55 * (intsize / 10))
            gdV.Width = gPixelW
            gdV.Height = gPixelH
            curBitMap = DrawOnPicture()

        End If
    End Sub

    'mouseup event
    Private Sub tbar_MouseUp(sender As Object, e As MouseEventArgs) Handles tbar.MouseUp
        setimgSize()
    End Sub

    'decrease image size
    Private Sub btnminus_Click(sender As Object, e As EventArgs) Handles btnminus.Click
        ' The minus button stops at 1 and the plus button at 20. Each step resizes and redraws at
        ' once.
        If tbar.Value > 1 Then
            tbar.Value -= 1
            setimgSize()
        End If
    End Sub

    'Increase the image size
    Private Sub btnPlus_Click(sender As Object, e As EventArgs) Handles btnPlus.Click
        If tbar.Value < 20 Then
            tbar.Value += 1
            setimgSize()
        End If
    End Sub

    'Display the numbered marks
    Private Sub tsbBar_Click(sender As Object, e As EventArgs) Handles tsbBar.Click
        ' Each toolbar type button saves the chosen mark type, restores the saved size and
        ' rebuilds the selection grid.
        CurrentUser.MarkNo = 0
        CurrentUser.saveMarkType()
        tbar.Value = CurrentUser.Mark0Size
        drawCells()
    End Sub

    'Display the letter marks
    Private Sub tsMark_Click(sender As Object, e As EventArgs) Handles tsMark.Click
        CurrentUser.MarkNo = 1
        CurrentUser.saveMarkType()
        tbar.Value = CurrentUser.Mark0Size
        drawCells()
    End Sub

    'display custom 
    Private Sub tsbCustom_Click(sender As Object, e As EventArgs) Handles tsbCustom.Click
        CurrentUser.MarkNo = 2
        CurrentUser.saveMarkType()
        tbar.Value = CurrentUser.Mark0Size

        drawCells()
    End Sub

    'Close the form
    Private Sub tsbClose_Click(sender As Object, e As EventArgs) Handles tsbClose.Click
        Me.Close()
    End Sub

    'Colour changer
    Private Sub btnColour_Click(sender As Object, e As EventArgs) Handles btnColour.Click
        Dim r As DialogResult = ColorDialog1.ShowDialog
        If r.Equals(Windows.Forms.DialogResult.OK) Then
            Dim cci As Color = CurrentUser.DropAnnotColor 'get color from user control.
            Dim cco As Color = ColorDialog1.Color   'current selected color from dialogue box
            CurrentUser.DropAnnotColor = ColorDialog1.Color ' store selected color 
            CurrentUser.saveAnnotColour()
            btnColour.BackColor = CurrentUser.DropAnnotColor ' display as selected colour in the colour btn

            Try
                ' Redraws the current mark in the new colour. Any drawing failure is ignored.
                curBitMap = DrawOnPicture()
            Catch ex As Exception

            End Try
        End If

    End Sub

    'This function draws the rehearsal mark onto a bitmap, which is saved as curbitmap
    Private Function DrawOnPicture() As Bitmap


        ' Keeps the size this draw started from, so it can be compared after the fitting loops.
        Dim mbmaxfsize As Single = maxfsize
        Me.pbwidth = gdV.Width
        Me.pbheight = gdV.Height
        Me.gdV.Clear()
        If curBitMap IsNot Nothing Then
            curBitMap.Dispose()
            curBitMap = Nothing
        End If
        Dim g As Graphics = Nothing

        Try

            Dim bmp As New Bitmap(pbwidth, pbheight, PixelFormat)
            g = Graphics.FromImage(bmp)
            Dim fnt As New Font(fFamily.Name, Me.maxfsize, fstyle, GraphicsUnit.World)
            Dim layoutSF As SizeF = g.MeasureString(curText, fnt, Me.LayoutSizeF, Me.StringFormat)
            ' Lowers the font one world unit at a time until the measured text fits inside the
            ' 2-pixel border. Width is fitted first, then height. For example, "100" in a 55-pixel
            ' box starting at size 110 steps down until it measures at most 53 wide and 53 high.
            While layoutSF.Width > pbwidth - 2
                Me.maxfsize -= 1
                fnt.Dispose()
                fnt = New Font(fFamily, Me.maxfsize, fstyle, GraphicsUnit.World)
                layoutSF = g.MeasureString(curText, fnt, Me.LayoutSizeF, Me.StringFormat)
            End While
            While layoutSF.Height > pbheight - 2
                Me.maxfsize -= 1
                fnt.Dispose()
                fnt = New Font(fFamily, Me.maxfsize, fstyle, GraphicsUnit.World)
                layoutSF = g.MeasureString(curText, fnt, Me.LayoutSizeF, Me.StringFormat)
            End While

            ' The loops can only lower maxfsize, so the first branch keeps the reduced size. The
            ' else branch runs only when no reduction was needed.
            If maxfsize < mbmaxfsize Then
                mbmaxfsize = maxfsize
            Else
                maxfsize = mbmaxfsize
            End If

            g.Clear(gdV.BackColor)  'Ignore selected colour and use the background colour

            ' Centres the text horizontally. The vertical position adds 2 pixels to clear the top
            ' border line.
            X = (pbwidth - layoutSF.Width) \ 2
            Y = 2 + (pbheight - layoutSF.Height) \ 2
            fnt.Dispose()
            ' Recreates the font at the final fitted size for the actual drawing.
            fnt = New Font(fFamily, maxfsize, fstyle, GraphicsUnit.World)

            g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
            g.CompositingQuality = Drawing.Drawing2D.CompositingQuality.HighQuality

            Using textBrush As New SolidBrush(CurrentUser.DropAnnotColor)
                g.DrawString(curText, fnt, textBrush, X, Y)
            End Using
            fnt.Dispose()

            Dim rectBorderPen As New Pen(CurrentUser.DropAnnotColor, 2)

            ' Draws a 2-pixel frame in the mark colour. It is inset by one pixel so the right and
            ' bottom edges stay inside the bitmap.
            g.DrawRectangle(rectBorderPen, 0, 0, pbwidth - 1, pbheight - 1)
            rectBorderPen.Dispose()

            ' Centres the resized viewer within Panel3.
            gdV.Left = (Panel3.Width - gdV.Width) / 2
            gdV.Top = (Panel3.Height - gdV.Height) / 2


            Me.gdV.DisplayFromBitmap(bmp)
            g.Dispose()

            ' Shares the drawn size through gPixelH and gPixelW.
            gPixelH = gdV.Height
            gPixelW = gdV.Width

            Return bmp

        Catch ex As Exception
            ' On any failure the caller gets Nothing, so curBitMap ends up empty.
            If g IsNot Nothing Then g.Dispose()
            Return Nothing
        End Try

    End Function

    Private Sub ClickHandlerText(ByVal sender As Object, ByVal e As EventArgs)

        curText = CType(sender, Label).Text
        JumpMarkTag = curText

        ' At the baseline value of 10 the viewer is already 55 x 55, so the code draws directly.
        ' Any other value goes through setimgSize, which resizes the viewer and saves the size
        ' first.
        If tbar.Value <> 10 Then
            setimgSize()
        Else
            curBitMap = DrawOnPicture()
        End If
        scMain.Panel2Collapsed = False

        ' Only a FullScreenNew2 owner is told to insert the chosen mark.
        Select Case Owner.Name
            Case "FullScreenNew2"
                CType(Owner, FullScreenNew2).insertmark(curText)
        End Select
        btnColour.BackColor = CurrentUser.DropAnnotColor

    End Sub


    'On custom label changed, the mark is redrawn.
    Private Sub CustomChanged(ByVal sender As Object, ByVal e As EventArgs)

        ' Clearing the custom box drops the preview instead of drawing an empty mark.
        If CType(sender, TextBox).Text = "" Then
            deselectImage()
            Return
        End If

        curText = CType(sender, TextBox).Text
        JumpMarkTag = curText
        If tbar.Value <> 10 Then
            setimgSize()
        Else
            curBitMap = DrawOnPicture()
        End If
        scMain.Panel2Collapsed = False

        Select Case Owner.Name
            Case "FullScreenNew2"
                CType(Owner, FullScreenNew2).insertmark(curText)
        End Select
        btnColour.BackColor = CurrentUser.DropAnnotColor
    End Sub

    Private Sub drawCells()
        ' Disposing a control removes it from flpChords, so the loop ends. Fonts that each label
        ' owns (from addNewText) are freed, but a font shared with the panel is not.
        While flpChords.Controls.Count > 0
            Dim oldCtl As Control = flpChords.Controls(0)
            Dim oldFont As Font = oldCtl.Font
            Dim ownFont As Boolean = oldFont IsNot flpChords.Font
            oldCtl.Dispose()
            If ownFont Then oldFont.Dispose()
        End While
        flpChords.Controls.Clear()

        Select Case CurrentUser.MarkNo
            Case 0
                ' Numbered marks run from 1 to 100. Letter marks run from A to Z. Each label uses
                ' the same click handler, which reads the label's text.
                For j As Integer = 1 To 100

                    Dim lbl = addNewText(j.ToString, ToolTip1)
                    AddHandler lbl.Click, AddressOf ClickHandlerText

                Next
            Case 1
                For Each TheLetter As Char In "ABCDEFGHIJKLMNOPQRSTUVWXYZ".ToCharArray
                    Dim lbl = addNewText(CType(TheLetter, String), ToolTip1)
                    AddHandler lbl.Click, AddressOf ClickHandlerText
                Next
            Case 2

                Dim lbl As Label = New Label()
                lbl.Text = "Type Mark:"
                flpChords.Controls.Add(lbl)

                Dim txt As New TextBox()
                ' Custom marks are limited to three characters. Every change redraws the preview
                ' through CustomChanged.
                txt.MaxLength = 3
                txt.Text = ""

                Dim basic_textbox As TextBox = txt

                flpChords.Controls.Add(txt)

                AddHandler txt.TextChanged, AddressOf CustomChanged
                basic_textbox.Focus()
        End Select


        ' Rebuilding the grid hides the preview until a new mark is picked.
        scMain.Panel2Collapsed = True


    End Sub

    Public Function addNewText(ByVal strText As String, ByVal tooltp As ToolTip) As Label
        Dim lbl As System.Windows.Forms.Label = New System.Windows.Forms.Label

        lbl.BackColor = CurrentUser.controlBackColour
        lbl.ForeColor = CurrentUser.controlForeColour
        lbl.Cursor = Cursors.Hand
        lbl.Height = 50
        lbl.Width = 50
        ' Each label gets its own 16-point font in the current family. drawCells disposes it when
        ' the grid is rebuilt.
        lbl.Font = New Font(fFamily.Name, 16, FontStyle.Regular)

        lbl.Text = strText
        lbl.TextAlign = ContentAlignment.MiddleCenter
        lbl.Tag = strText
        flpChords.Controls.Add(lbl)

        Return lbl

    End Function

    'Change symbol Font
    Private Sub cbFont_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbFont.SelectedIndexChanged
        If mbfirst Then
            Dim newFamily As New FontFamily(Me.cbFont.SelectedItem.ToString)
            ' Fonts without a regular style are rejected, because both the labels and the mark are
            ' built with FontStyle.Regular. The Font constructor throws for an unavailable style.
            If Not newFamily.IsStyleAvailable(FontStyle.Regular) Then
                ShowMessageBox(getLangMessage("The selected font has no regular style and cannot be used for marks."), getLangMessage("Error"), "OK", "")
                Return
            End If
            fFamily = newFamily
            ' Rebuilds the grid in the new family and saves it as the user's mark font.
            drawCells()
            CurrentUser.MarkFont = fFamily
            CurrentUser.saveMarkFont()
        End If
    End Sub


End Class
