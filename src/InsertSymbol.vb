''' <summary>
''' The music-symbol gallery of full screen. Each folder under Symbols beside the program is a
''' category, each image in it a symbol. A click on a symbol hands its file to the owner's
''' insertSymbol, which places it on the page at the next click, sized by gPixelW and gPixelH.
''' </summary>
Public Class InsertSymbol

    ''' <summary>
    ''' The file of the symbol the user picked; empty when none is picked.
    ''' </summary>
    Public curSymbol As String = ""
    Private curBitMap As Bitmap
    Private symbolFolders As String() = New String() {}
    Private pbSelected As PictureBox

    Private Sub InsertSymbol_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        deselectImage()
        Try
            ' Put the score view back in select mode if it was inserting a symbol.
            If TypeOf Owner Is FullScreenNew2 Then
                If CType(Owner, FullScreenNew2).mbInsertingSymbol = True Then
                    CType(Owner, FullScreenNew2).gotoSelectMode(CType(Owner, FullScreenNew2).tsbSelect)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub InsertSymbol_Load(sender As Object, e As EventArgs) Handles Me.Load
        AFmodule.settoolstrip(ToolStrip1)
        Label3.ForeColor = CurrentUser.controlForeColour
        flpSymbols.BackColor = CurrentUser.controlBackColour
        btnColour.BackColor = CurrentUser.DropAnnotColor
        scMain.Panel2Collapsed = True

        Dim strDir As String = VistaDBConn.strbasedir & "\Symbols"
        If IO.Directory.Exists(strDir) Then
            symbolFolders = IO.Directory.GetDirectories(strDir)
            Array.Sort(symbolFolders)
        End If
        For i As Integer = 0 To symbolFolders.Length - 1
            Dim tsb As New ToolStripButton(IO.Path.GetFileName(symbolFolders(i).Replace("\", "/")))
            tsb.DisplayStyle = ToolStripItemDisplayStyle.Text
            tsb.TextAlign = ContentAlignment.MiddleLeft
            tsb.Tag = i
            AddHandler tsb.Click, AddressOf CategoryClick
            ToolStrip1.Items.Add(tsb)
        Next
        If symbolFolders.Length = 0 Then
            Dim lbl As New Label With {.AutoSize = True, .ForeColor = CurrentUser.controlForeColour,
                .Text = LanguageStrings.getLangMessage("No music symbols found in ") & strDir}
            flpSymbols.Controls.Add(lbl)
        Else
            Dim idx As Integer = CurrentUser.SymbolNo
            If idx < 0 Or idx >= symbolFolders.Length Then idx = 0
            showCategory(idx)
        End If
    End Sub

    ''' <summary>
    ''' Clears the picked symbol and hides the preview.
    ''' </summary>
    Public Sub deselectImage()
        curSymbol = ""
        If pbSelected IsNot Nothing Then
            pbSelected.BackColor = flpSymbols.BackColor
            pbSelected = Nothing
        End If
        pbSymbol.Image = Nothing
        If curBitMap IsNot Nothing Then
            curBitMap.Dispose()
            curBitMap = Nothing
        End If
        If scMain.Panel2Collapsed = False Then
            scMain.Panel2Collapsed = True
        End If
    End Sub

    Private Sub CategoryClick(ByVal sender As Object, ByVal e As EventArgs)
        showCategory(CInt(CType(sender, ToolStripButton).Tag))
    End Sub

    ''' <summary>
    ''' Fills the gallery with the images of one category and remembers it as the user's choice.
    ''' </summary>
    Private Sub showCategory(ByVal idx As Integer)
        deselectImage()
        CurrentUser.SymbolNo = idx
        CurrentUser.saveMusicSymbol()
        For Each itm As ToolStripItem In ToolStrip1.Items
            If TypeOf itm Is ToolStripButton AndAlso itm.Tag IsNot Nothing Then
                CType(itm, ToolStripButton).Checked = (CInt(itm.Tag) = idx)
            End If
        Next
        For Each ctl As Control In flpSymbols.Controls
            If TypeOf ctl Is PictureBox AndAlso CType(ctl, PictureBox).Image IsNot Nothing Then CType(ctl, PictureBox).Image.Dispose()
        Next
        flpSymbols.Controls.Clear()
        Dim files As New List(Of String)
        For Each strFile As String In IO.Directory.GetFiles(symbolFolders(idx))
            Select Case IO.Path.GetExtension(strFile).ToLower
                Case ".png", ".jpg", ".jpeg", ".gif", ".bmp"
                    files.Add(strFile)
            End Select
        Next
        files.Sort()
        For Each strFile As String In files
            Try
                Dim pb As New PictureBox With {.Width = 50, .Height = 50, .SizeMode = PictureBoxSizeMode.Zoom,
                    .Cursor = Cursors.Hand, .Tag = strFile, .BackColor = flpSymbols.BackColor,
                    .Image = loadBitmap(strFile)}
                ToolTip1.SetToolTip(pb, IO.Path.GetFileNameWithoutExtension(strFile))
                AddHandler pb.Click, AddressOf SymbolClick
                flpSymbols.Controls.Add(pb)
            Catch ex As Exception
            End Try
        Next
        tbar.Value = Math.Max(tbar.Minimum, Math.Min(tbar.Maximum, categorySize()))
    End Sub

    ''' <summary>
    ''' Read through a stream so the file is not kept open.
    ''' </summary>
    Private Function loadBitmap(ByVal strFile As String) As Bitmap
        Using ms As New IO.MemoryStream(IO.File.ReadAllBytes(strFile))
            Return New Bitmap(ms)
        End Using
    End Function

    Private Sub SymbolClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim pb As PictureBox = CType(sender, PictureBox)
        deselectImage()
        pbSelected = pb
        pb.BackColor = SystemColors.Highlight
        curSymbol = CStr(pb.Tag)
        curBitMap = loadBitmap(curSymbol)
        setimgSize()
        scMain.Panel2Collapsed = False
        If TypeOf Owner Is FullScreenNew2 Then
            CType(Owner, FullScreenNew2).insertSymbol(curSymbol)
        End If
    End Sub

    ''' <summary>
    ''' The longer side of the placed symbol is 55 pixels per 10 slider steps (5.5 to 110); the
    ''' other side keeps the image's proportions.
    ''' </summary>
    Private Sub setimgSize()
        saveCategorySize(tbar.Value)
        If curBitMap Is Nothing Then Exit Sub
        Dim side As Double = 55 * (tbar.Value / 10)
        Dim scale As Double = side / Math.Max(curBitMap.Width, curBitMap.Height)
        gPixelW = Math.Max(1, CInt(curBitMap.Width * scale))
        gPixelH = Math.Max(1, CInt(curBitMap.Height * scale))
        Dim bmp As New Bitmap(gPixelW, gPixelH)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(pbSymbol.BackColor)
            g.DrawImage(curBitMap, 0, 0, gPixelW, gPixelH)
        End Using
        If pbSymbol.Image IsNot Nothing Then pbSymbol.Image.Dispose()
        pbSymbol.Image = bmp
    End Sub

    Private Function categorySize() As Integer
        Select Case categoryKind()
            Case "accent" : Return CurrentUser.AccentSize
            Case "dynamic" : Return CurrentUser.DynamicSize
            Case "bar" : Return CurrentUser.BarSize
            Case "note" : Return CurrentUser.NotesSize
            Case "chord" : Return CurrentUser.ChordSize
            Case Else : Return CurrentUser.QuickSize
        End Select
    End Function

    Private Sub saveCategorySize(ByVal intsize As Integer)
        Select Case categoryKind()
            Case "accent" : CurrentUser.AccentSize = intsize : CurrentUser.saveAccentSize()
            Case "dynamic" : CurrentUser.DynamicSize = intsize : CurrentUser.saveDynamicSize()
            Case "bar" : CurrentUser.BarSize = intsize : CurrentUser.saveBarSize()
            Case "note" : CurrentUser.NotesSize = intsize : CurrentUser.saveNotesSize()
            Case "chord" : CurrentUser.ChordSize = intsize : CurrentUser.saveChordSize()
            Case Else : CurrentUser.QuickSize = intsize : CurrentUser.saveQuickSize()
        End Select
    End Sub

    ''' <summary>
    ''' The size setting a category uses, from its folder name (accents, dynamics, bars, notes,
    ''' chords); any other folder uses the quick size.
    ''' </summary>
    Private Function categoryKind() As String
        Dim idx As Integer = CurrentUser.SymbolNo
        If idx < 0 Or idx >= symbolFolders.Length Then Return ""
        Dim strName As String = IO.Path.GetFileName(symbolFolders(idx).Replace("\", "/")).ToLower
        For Each strKind As String In New String() {"accent", "dynamic", "bar", "note", "chord"}
            If strName.StartsWith(strKind) Then Return strKind
        Next
        Return ""
    End Function

    Private Sub tbar_MouseUp(sender As Object, e As MouseEventArgs) Handles tbar.MouseUp
        setimgSize()
    End Sub

    Private Sub btnminus_Click(sender As Object, e As EventArgs) Handles btnminus.Click
        If tbar.Value > tbar.Minimum Then
            tbar.Value -= 1
            setimgSize()
        End If
    End Sub

    Private Sub btnPlus_Click(sender As Object, e As EventArgs) Handles btnPlus.Click
        If tbar.Value < tbar.Maximum Then
            tbar.Value += 1
            setimgSize()
        End If
    End Sub

    ''' <summary>
    ''' Black in a placed symbol is drawn in this colour (FullScreenNew2 swaps it on placing).
    ''' </summary>
    Private Sub btnColour_Click(sender As Object, e As EventArgs) Handles btnColour.Click
        If ColorDialog1.ShowDialog = DialogResult.OK Then
            CurrentUser.DropAnnotColor = ColorDialog1.Color
            CurrentUser.saveAnnotColour()
            btnColour.BackColor = CurrentUser.DropAnnotColor
        End If
    End Sub

    Private Sub tsbClose_Click(sender As Object, e As EventArgs) Handles tsbClose.Click
        Me.Close()
    End Sub
End Class
