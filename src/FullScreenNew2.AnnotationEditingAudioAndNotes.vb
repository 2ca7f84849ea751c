Imports GdPicture14
Imports System.IO
Imports System.Reflection
Imports GdPicture14.Annotations
Imports System.Data.SqlClient
Imports System.Linq
Imports System.Runtime.InteropServices

Partial Public Class FullScreenNew2
    Inherits System.Windows.Forms.Form
    'This is a special version of FullScreen.  It is designed for use with PM5 with a frmImageviewer
    'the layout is changed so that annotations panel is maximised at the top 
    ' and image control is displaying in the middle screen, no image list is visible,
    'and the open and save buttons are moved to the left so that they display at the very top.
    'This form now only holds the image control in the middle panel on 2 screens
    'it is opened by clicking the restore button in the Image Viewer

    'is set to true when goes to tablet mode, then the code in the sub can be run.  Without thie, the selection of tiem nav list will not update
    'i.e the selection will get knocked off, if the form is maximised.  Aso reselects the speed options, to reset them to the saved settings.

#Region "Annotation code"


    Private Sub SelectAnnot(ByVal AnnotationIdx As Integer)
        'with new version of picviewer, need to do this in FullScreen
        thispicviewer.MouseMode = ViewerMouseMode.MouseModePan
        If thispicviewer.GetAnnotationFromIdx(AnnotationIdx).Selected Then
            'show prop sheet for this annot. For this to work, must set selectable of viewer annotmanager to false
            PropertyGrid1.SelectedObject = thispicviewer.GetAnnotationFromIdx(AnnotationIdx)
            PropertyGrid1.Refresh()
            'load properties into annot object
            curAnnotation = New PageAnnotation
            curAnnotation.curAnnot = thispicviewer.GetAnnotationFromIdx(AnnotationIdx)
            curAnnotation.getAttr()
            'set text boxes etc in prop sheet
            setAnnotProperties()

            pnlProps.Left = tscMain.LeftToolStripPanel.Width + 100
            lblPen.Text = "Pen colour:"

            'set visibility of property panel according to annot tag
            Dim annottype = curAnnotation.curAnnot.GetAnnotationType
            If annottype = CType(7, GdPicture14.Annotations.Annotation.GdPictureAnnotationType) Then
                pnlProps.Visible = False
            ElseIf annottype = CType(10, GdPicture14.Annotations.Annotation.GdPictureAnnotationType) Then
                If curAnnotation.curAnnot.Tag = "18" Or curAnnotation.curAnnot.Tag = "20" Then
                    'dont show properties as these have no properties
                    pnlProps.Visible = False
                Else
                    pnlProps.Visible = True
                End If
            ElseIf annottype = CType(8, GdPicture14.Annotations.Annotation.GdPictureAnnotationType) Or annottype = CType(9, GdPicture14.Annotations.Annotation.GdPictureAnnotationType) Then
                lblPen.Text = "Text colour:"
                pnlProps.Visible = True
            Else
                pnlProps.Visible = True


            End If

            If pnlProps.Visible Then
                If IsNumeric(curAnnotation.curAnnot.Tag) Then
                    Select Case (CInt(curAnnotation.curAnnot.Tag))
                        Case 15 'sticky
                        Case 16 'text 
                        Case 17 'format painter
                        Case 18 'eraser
                        Case 1
                            lblType.Text = "Rectangle Highlighter"
                        Case 2
                            lblType.Text = "Freehand Highlighter"
                        Case 3
                            lblType.Text = "Text"
                        Case 4
                            lblType.Text = "Sticky Note"
                        Case 19
                            lblType.Text = "URL link"
                        Case 5
                            lblType.Text = "Line"
                        Case 6
                            lblType.Text = "Connected Line"
                        Case 7
                            lblType.Text = "Freehand drawing"
                        Case 8
                            lblType.Text = "Arrow"
                        Case 9
                            lblType.Text = "Rectangle"
                        Case 10
                            lblType.Text = "Filled Rectangle"
                        Case 11
                            lblType.Text = "Rounded Rectangle"
                        Case 12
                            lblType.Text = "Filled Rounded Rectangle"
                        Case 13
                            lblType.Text = "Ellipse"
                        Case 14
                            lblType.Text = "Filled Ellipse"
                    End Select
                End If
            End If
        Else
            PropertyGrid1.SelectedObject = Nothing
            clearfields()
            pnlProps.Visible = False

        End If

    End Sub

    Private Sub picViewer_DocumentClosed() Handles thispicviewer.DocumentClosed
        PropertyGrid1.SelectedObject = Nothing
    End Sub

#End Region

#Region "OSK"
    Private Sub tsbOSK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmKeyboard.Click
        OpenKeyboard()

    End Sub
    Private Sub tsbOSK2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmOSK.Click
        msOnScreen.Visible = False
        OpenKeyboard()
    End Sub

    Public Sub OpenKeyboard()
        'uses Win7 OSK
        Dim strPath As String = Environment.GetFolderPath(Environment.SpecialFolder.System)
        Dim strPath2 As String = String.Empty
        strPath2 = Path.Combine(strPath, "osk.exe")
        Dim oldval As IntPtr

        ' Only one keyboard process is kept; if the last one is still running, nothing new is
        ' started.
        If (oskProcess Is Nothing) OrElse (oskProcess.HasExited) Then
            ' The handle of an exited process is released before the field is replaced, so it is
            ' not leaked.
            If (Not oskProcess Is Nothing) AndAlso (oskProcess.HasExited) Then
                oskProcess.Close()
            End If
            Try
                ' A 32-bit process on 64-bit Windows has System32 paths redirected to SysWOW64.
                ' Redirection is switched off just around Process.Start so the native System32
                ' osk.exe is launched.
                If Is64bitOS() Then
                    Dim Wow64Value As Boolean = _
                    Wow64DisableWow64FsRedirection(oldval)
                End If

                oskProcess = Process.Start(strPath2)

                ' Redirection is switched back on straight away because it applies to the whole
                ' thread, and other file access on this thread would otherwise hit the wrong
                ' folder.
                If Is64bitOS() Then
                    Wow64RevertWow64FsRedirection(oldval)
                End If
            Catch ex As Exception
                ' Also reverted when Start throws, so the thread is not left with redirection off;
                ' any error from the revert is ignored so the message below still shows.
                Try
                    If Is64bitOS() Then
                        Wow64RevertWow64FsRedirection(oldval)
                    End If

                Catch ex2 As Exception

                End Try
                AFmodule.ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")

            End Try

        End If

    End Sub

    Private Function Is64bitOS() As Boolean
        ' The ProgramFiles(x86) variable only exists on 64-bit Windows. Environ returns an empty
        ' string when it is missing, so Len is 0 and this returns False.
        Dim s As String = Environ("ProgramFiles(x86)")
        If Len(s) > 1 Then
            Return True 'OS is 64 bit
        Else
            Return False 'OS is 32 bit
        End If
    End Function
    Private Sub CloseKeyboard()
        If oskProcess IsNot Nothing Then
            ' Kill only a running process; Close below releases the handle in either case.
            If Not oskProcess.HasExited Then
                Me.oskProcess.Kill()
            End If

            oskProcess.Close()
            oskProcess = Nothing
        End If
    End Sub


#End Region

    Private Sub tsbCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmCancel.Click
        CancelAnnot()


    End Sub
    Private Sub CancelAnnot()
        'deletes annots without saving
        mbAdded = False
        endAnnot()
        AFmodule.loadAnnotations(picviewer, mySong)

        Try
            ' And is not short-circuit, so picviewer.AnnotPath is read even when the count is 0.
            ' The clear-and-save runs only when the page has no annotation path.
            If thispicviewer.GetAnnotationCount > 0 And picviewer.AnnotPath = "" Then
                'remove annotations to avoid duplicates
                For i = 1 To thispicviewer.GetAnnotationCount
                    'the annotations collection is surrently dynamic, which causes multiple iterations to rise,
                    'I dont think it is a proper collection!  The indexes change as annotations are deleted.
                    thispicviewer.DeleteAnnotation(0)
                Next

                ' Saves the now empty set for this page, so the deleted annotations do not come
                ' back on reload.
                thispicviewer.SaveAnnotationsToPage()  'save annots for this pg to xml file
            End If


        Catch ex As Exception

        End Try
    End Sub

    Private Sub tsmDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbDelete.Click
        RemoveAnnotation()

    End Sub

    Private Sub tsbSaveAnnot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmSave.Click
        'finish the annotation first
        thispicviewer.CancelLastAnnotInteractiveAdd()
        SaveAnnotations()


    End Sub

    Private Sub removeAllAnnots()
        ' The save prompt comes first, because the deletes below are not saved here.
        promptSaveAnnot()

        ' The For bound is read once, when the loop starts. With 3 annotations it runs 3 times,
        ' and each pass deletes index 0 because the rest shift down. Deleting by i would skip
        ' entries and go out of range.
        For i = 1 To thispicviewer.GetAnnotationCount
            'the annotations collection is surrently dynamic, which causes multiple iterations to rise,
            'I dont think it is a proper collection!  The indexes change as annotations are deleted.
            thispicviewer.DeleteAnnotation(0)
        Next
    End Sub

  
    Private Sub tsmCloseMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmCloseMenu.Click
        msOnScreen.Visible = False
    End Sub

    Private Sub tsmEscape_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmEscape.Click
        ' Reuses the form's key handler, so the menu Escape and the keyboard Escape take the same
        ' path.
        e = New KeyEventArgs(Keys.Escape)
        FullScreen_KeyDown(sender, e)
    End Sub

    Private Sub tsmDeleteAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmDeleteAll.Click
        'remove all annotations from page without saving - dont use remove all annotations function as that saves the page
        Try
            If thispicviewer.GetAnnotationCount > 0 Then
                If AFmodule.ShowMessageBox(LanguageStrings.getAnnotMessage("Remove all annotations from this page?"), LanguageStrings.getAnnotMessage("Confirm delete"), "Yes", "Cancel") = Windows.Forms.DialogResult.OK Then
                    For i = 1 To thispicviewer.GetAnnotationCount
                        'the annotations collection is surrently dynamic, which causes multiple iterations to rise,
                        'I dont think it is a proper collection!  The indexes change as annotations are deleted.
                        thispicviewer.DeleteAnnotation(0)
                    Next
                End If
            Else
                AFmodule.ShowMessageBox(LanguageStrings.getAnnotMessage("Nothing to delete"), LanguageStrings.getAnnotMessage("No annotations"), "OK", "")
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub tsmplus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmplus.Click
        'simulate key press
        Dim evt = New KeyEventArgs(Keys.Add)
        FullScreen_KeyDown(sender, evt)
    End Sub

    Private Sub tsmminus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmminus.Click
        'simulate key press
        Dim evt = New KeyEventArgs(Keys.Subtract)
        FullScreen_KeyDown(sender, evt)
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim dlg As New OpenFileDialog
        Try
            dlg.RestoreDirectory = True
            dlg.ShowDialog()
            ' A cancelled dialog leaves FileName empty, so tbLink keeps its old text.
            If dlg.FileName <> "" Then
                tbLink.Text = dlg.FileName
            End If
        Catch ex As Exception

        End Try
        dlg = Nothing
    End Sub

    Private Function updateImageFile() As Boolean
        'burns annotations into file
        Dim mbOK As Boolean = False
        Dim numRows As Integer = 0

        Dim strNewImage = ""
        ' The name is built from the current time to the second, so two burns in the same second
        ' would get the same file name.
        strNewImage = "PM5_burnAnnot_" & Format(Now(), "yyMMdd_HH_mm_ss") & ".png"

        Dim strXMP As String = ""
        strXMP = Format(Now(), "yyMMdd_hh_mm_ss") & ".xmp"


        ' The burn is done on a separate imagectl, so the page on screen is not changed until the
        ' database update succeeds.
        Dim mycontrol As New imagectl
        Try
        'save annots into temp xmp file
        If Not My.Computer.FileSystem.DirectoryExists(picFolder & "\Annotations") Then
            My.Computer.FileSystem.CreateDirectory(picFolder & "\Annotations")
        End If
        ' The annotations reach the new control only through this temporary XMP file, which is
        ' deleted once they are burned in.
        If thispicviewer.SaveAnnotationsToXMP(picFolder & "\Annotations\" & strXMP) = GdPictureStatus.OK Then
            'if xmp file created ok - open image and burn annots, then delete xmp file

            mycontrol.displaySingleImage(picFolder & "\" & picviewer.ImagePath)
            mycontrol.mypb.LoadAnnotationsFromXMP(picFolder & "\Annotations\" & strXMP)
            mycontrol.mypb.BurnAnnotationsToPage(False)
            'delete temp xmp file
            My.Computer.FileSystem.DeleteFile(picFolder & "\Annotations\" & strXMP)
        Else
            ' Returns before any database change or file write when the XMP file could not be
            ' saved.
            Return False
        End If


        Using cn As New VistaDB.Provider.VistaDBConnection(dbConnections.curConString)
            Try
                cn.Open()
                Dim cm = cn.CreateCommand

                Try

                    numRows = 0
                    ' The row is matched on song, old path and page position. Annotation and
                    ' jump-mark fields are cleared because those marks are now part of the image.
                    ' If no row matches, the PNG is not written.
                    cm.CommandText = "Update SongImages set imgpath = @imgpath, imgAnnotation = '', JumpMark = '', JumpMarkType = 0 where SongID = @SongID and imgPath = @oldpath and posn = @posn"
                    cm.Parameters.AddWithValue("@imgpath", strNewImage)
                    cm.Parameters.AddWithValue("@SongID", mySong.SongID)
                    ' A Nothing path is sent as an empty string.
                    cm.Parameters.AddWithValue("@oldpath", If(picviewer.ImagePath, ""))
                    cm.Parameters.AddWithValue("@posn", picviewer.songPageNo)
                    cm.CommandType = CommandType.Text
                    numRows = cm.ExecuteNonQuery()

                    ' Set only when the command did not throw and exactly one page row changed.
                    mbOK = (numRows = 1)

                Catch ex As Exception
                    mbOK = False
                    'revert to original in image? not for now! - although may be able to use 'image does not exist image' and then set back to original in import process
                    AFmodule.ShowMessageBox(ex.Message, LanguageStrings.getAnnotMessage("Failed to burn annotation"), "OK", "")
                End Try

                Try

                    numRows = 0

                    ' The same command object is reused, so the earlier parameters must be cleared
                    ' before adding @SongID again.
                    cm.Parameters.Clear()
                    cm.CommandText = "update songs set maintdate = GETDATE() where SongID = @SongID"
                    cm.Parameters.AddWithValue("@SongID", mySong.SongID)


                    numRows = cm.ExecuteNonQuery()

                Catch ex As Exception
                    'error is minor

                End Try

                ' The PNG is written only after the database points at its new name. On any
                ' failure no file is written, and mySong and the viewer keep the old path.
                If mbOK Then
                    ' db updated ok so save file and change screen display settings
                    mycontrol.savePNG(picFolder & "\" & strNewImage)
                    mycontrol.clearImage()

                    With mySong
                        ' Keeps the in-memory song and viewer in step with the updated row, so
                        ' later reloads use the burned image and no longer look for an annotation
                        ' file.
                        .Images(picviewer.ImgIndex).thisImagePath = strNewImage
                        .Images(picviewer.ImgIndex).pageJumpMark = ""
                        .Images(picviewer.ImgIndex).pageAnnotPath = ""
                        .Images(picviewer.ImgIndex).JumpMarkType = 0
                        picviewer.ImagePath = strNewImage
                        picviewer.AnnotPath = ""
                    End With

                End If

                cn.Close()
            Catch ex As Exception
                mbOK = False
                cn.Close()
                AFmodule.ShowMessageBox(ex.Message, "Failed to burn annotation", "OK", "")
            End Try

        End Using

        Return mbOK
        Finally
            ' The separate control's image is released when the burned image was not saved.
            If Not mbOK Then
                mycontrol.clearImage()
            End If
        End Try
    End Function

    Private Sub tsBurn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBurnAnnot.Click

        ' NOTE - if band member overrides colours in sheet music, this will not bhow on screen, and probably not burn correctly into page

        Try
            ' Chord sheets (dispType 0) are refused before any prompt or file work.
            If picviewer.dispType = DisplayType.Chords Then

                AFmodule.ShowMessageBox(LanguageStrings.getAnnotMessage("Cannot burn annotations to chord sheets!") & vbNewLine & LanguageStrings.getAnnotMessage("You can only burn to 'Sheet Music'") & vbNewLine & vbNewLine & LanguageStrings.getAnnotMessage("Create your chords as sheet music images if you wish to burn annotations, or use Performance Notes"), LanguageStrings.getAnnotMessage("Cannot burn to chords"), "OK", "")
                Exit Sub
            End If

            If thispicviewer.GetAnnotationCount = 0 Then
                AFmodule.ShowMessageBox(LanguageStrings.getAnnotMessage("No annotations on this page!"), LanguageStrings.getAnnotMessage("No annotations to burn"), "OK", "")
                Exit Sub

            End If

            If AFmodule.ShowMessageBox(LanguageStrings.getAnnotMessage("Are you sure you want to burn the annotations to this page?") & vbNewLine & LanguageStrings.getAnnotMessage("This cannot be undone, and you will be unable to edit these annotations.") & vbNewLine & vbNewLine & LanguageStrings.getAnnotMessage("NOTE: It is not advisable to burn annotations if the colour settings in sheet music are changed,") & vbNewLine & LanguageStrings.getAnnotMessage("You may get unexpected results!"), LanguageStrings.getAnnotMessage("Confirm burn annotations"), "Yes", "No") = DialogResult.OK Then
                uncheckToolStripItems(sender)
                ' Tool buttons and windows are reset before the burn, so no drawing mode stays
                ' active over the new image.
                CloseWindows(0)

                If updateImageFile() Then

                    ' Burns the same annotations into the displayed page, then deletes them from
                    ' the viewer so they are not drawn a second time over the burned image.
                    thispicviewer.BurnAnnotationsToPage(False)
                    'if annotation manager is empty then no need to do the save as whwn go back to edit mode, the annot manager will reloeaad the annots from the xmp file
                    'remove all annotations
                    For i = 1 To thispicviewer.GetAnnotationCount
                        thispicviewer.DeleteAnnotation(0)
                    Next

                    mbAdded = False
                    endAnnot()

                Else
                    AFmodule.ShowMessageBox(LanguageStrings.getAnnotMessage("The burned image has not been saved"), LanguageStrings.getAnnotMessage("Save failed"), "OK", "")
                End If

            End If
        Catch ex As Exception
            AFmodule.ShowMessageBox(ex.Message, LanguageStrings.getAnnotMessage("Failed to burn annotation"), "OK", "")
        End Try
    End Sub

    Private Sub redoannot()
        'redo drawing mode when document reloaded after rotation, etc
        Select Case m_drawingMode
            Case 1
                addHighlightRect()
            Case 2
                setFreehandHighlighter()
            Case 3
                drawText()
            Case 4
                drawSticky()
            Case 5
                drawline()
            Case 6
                drawConnectedline()
            Case 7
                drawFreehand()
            Case 8
                drawArrow()
            Case 9
                setRectangle1(Color.Empty, 0, False)
                drawRect()
            Case 10
                setRectangle1(pShapeFillColour, -1, True)
                drawFilledRect()
            Case 11
                ' 11 and 12 differ from 9 and 10 only in the 0.3 passed to setRectangle1.
                setRectangle1(Color.Empty, 0.3, False)
                drawRect()
            Case 12
                setRectangle1(pShapeFillColour, 0.3, True)
                drawFilledRect()
            Case 13
                drawEllipse()
            Case 14
                drawFilledEllipse()
            Case 18
                setEraser()
            Case 19
                drawlink()
            Case 20
                DrawFinePen()
            Case 21
                'nothing to do for pointer
        End Select

        mbAdded = True
    End Sub

#Region "annotNavigation"

    Private Sub LinksScrollRight()

        ' The position moves in 54-pixel steps. Below 1 it is held at 0 and the panel is not moved
        ' on that tick.
        If intscrollposX < 1 Then
            intscrollposX = 0

        Else
            intscrollposX -= 54
            ' The AutoScrollPosition setter takes positive offsets, while its getter returns
            ' negative ones, hence Abs here and when the position is read.
            pnlNavBar.AutoScrollPosition = New Point(intscrollposX, System.Math.Abs(currentPoint.Y))

        End If

    End Sub

    Private Sub LinksScrollLeft()

        ' Held at Maximum - 54, and the panel is not moved on that tick.
        If intscrollposX > pnlNavBar.HorizontalScroll.Maximum - 54 Then
            intscrollposX = pnlNavBar.HorizontalScroll.Maximum - 54
        Else
            intscrollposX += 54
            pnlNavBar.AutoScrollPosition = New Point(intscrollposX, System.Math.Abs(currentPoint.Y))

        End If

    End Sub


    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        If mbNavScrollLeft Then
            LinksScrollLeft()
        Else
            LinksScrollRight()
        End If

    End Sub

    Private Sub btnRightScroll_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnRightScroll.MouseDown
        'set scroll position for autoscroll function
        currentPoint = pnlNavBar.AutoScrollPosition
        ' The getter returns negative offsets, so Abs turns them into the positive value the
        ' scroll steps work with.
        intscrollposX = System.Math.Abs(currentPoint.X)

        'scroll left in case right scroll has been used since last left scroll, then reset flags and start timer, so that if holding the mouse gives a smooth scroll
        LinksScrollLeft()
        mbNavScrollLeft = True
        Timer2.Enabled = True
    End Sub

    Private Sub btnLeftScroll_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnLeftScroll.MouseDown
        'set scroll position for autoscroll function
        currentPoint = pnlNavBar.AutoScrollPosition
        intscrollposX = System.Math.Abs(currentPoint.X)
        'set flag and scroll to clear possible left scroll
        LinksScrollRight()
        mbNavScrollLeft = False
        Timer2.Enabled = True
    End Sub

    Private Sub btnLeftScroll_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLeftScroll.MouseLeave
        If Timer2.Enabled Then
            Timer2.Enabled = False
        End If
    End Sub

    Private Sub btnLeftScroll_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnLeftScroll.MouseUp
        Timer2.Enabled = False
    End Sub

    Private Sub btnRightScroll_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRightScroll.MouseLeave
        Timer2.Enabled = False
    End Sub

    Private Sub btnRightScroll_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnRightScroll.MouseUp
        Timer2.Enabled = False
    End Sub

    Private Sub pnlNavContainer_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlNavContainer.LostFocus
        If pnlNavContainer.Visible Then
            showNavigation(False)
        End If

    End Sub

    Private Sub lblpaging_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblpaging.MouseUp
        If Not m_closed Then
            ' And is not short-circuit, so picviewer.AnnoteEditing is read even while escaping.
            If Not picviewer.AnnoteEditing And Not mbEscaping Then
                CheckMouseUp(sender, e)
            End If
        End If

    End Sub


#End Region


    Private Sub lblpaging_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblpaging.Click
        'show scroll controls if mouse clicked in top of screen (only)
        If Not m_closed Then
            If Not picviewer.AnnoteEditing And Not mbEscaping Then
                If Not scFS.Panel2Collapsed Then
                    If scFS.PointToClient(Windows.Forms.Cursor.Position).X > scFS.SplitterDistance Then


                        ' Only the image display (intCurDisplay 1) toggles the navigation bar.
                        If intCurDisplay = 1 Then
                            mbaction = True
                            'empty pages should only show player
                            showNavigation(Not pnlNavBar.Visible)
                            Me.Focus()
                        End If
                    End If
                End If

            End If
        End If

    End Sub

#Region "audio control"

    Private Sub AxWindowsMediaPlayer1_KeyUpEvent(ByVal sender As System.Object, ByVal e As AxWMPLib._WMPOCXEvents_KeyUpEvent)

        'extra safeguard:
        'in some cases (e.g. {TAB}) the keystroke ends up firing TWO keydown events on the parent form
        '(one for the KeyDown and one for the KeyPress).  We made the Parent Form KeyPreview = True,
        'but that in itself does not deal with the code firing twice -- e.g. "prevKeyPressEvent" is irrelevant here
        'in the case where 'TAB' is pressed.  All this is unique to the WMP object.  So, we track keydown
        'and if code fired already, set kind of a flag to prevent double keystroke behaviour.

        Select Case e.nKeyCode
            ' The listed codes are ignored. Any other key is passed to the form's key handler,
            ' unless mbkeydown is set; in that case the flag is cleared instead, so one of a
            ' doubled pair is dropped.
            Case 1, 2, 4, 19      'mouse clicks
            Case 173, 174, 175  'hmmm... is muting affected here?
            Case 178            'STOP Key
            Case 65             'Ctrl-A (WMP v11) (where does this come in?  Page title is restarting audio, when main screen "Captured" the event.) Needed to use because 'SPACE Bar had "terminal" focus.
            Case 250            'Ctrl-] (WMP v11)  'Next Item  (IMPORTANT - allows you to block control shortcuts when the player control has focus!  "simulate a BLUR so page and app can capture the Ctrl")
            Case Else
                ' nKeyCode is an Integer and is converted to a Keys value here.
                Dim evt = New KeyEventArgs(e.nKeyCode)
                If Not mbkeydown Then
                    FullScreen_KeyDown(sender, evt)
                Else
                    mbkeydown = False
                End If
        End Select

    End Sub

    Private Sub lbPlaylist_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbPlaylist.Leave
        lbPlaylist.Update()
    End Sub

    Private Sub lbPlaylist_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbPlaylist.LostFocus
        lbPlaylist.Update()
    End Sub

    Public Sub showAudioctls()

        Try
            ' If the constructor throws, pPlayer keeps its previous value (Nothing on first use).
            ' closeAudio and CheckAudio check for Nothing before using it.
            pPlayer = New PMmediaplayer(My.Settings.fontctl, 1, AFmodule.CurrentUser.controlForeColour, AFmodule.CurrentUser.controlBackColour, AFmodule.CurrentUser.mainBackColour)
            Dim w, h As Integer
            h = pPlayer.Height
            w = pPlayer.Width

            pnlWMP.Controls.Add(pPlayer)
            pPlayer.Location = New Point(0, 0)
        Catch ex As Exception
            AFmodule.ShowMessageBox("Please make sure Windows Media Player is installed on your computer!", "Windows media Player required", "OK", "")
        End Try

    End Sub

    Public Sub closeAudio()
        If pPlayer IsNot Nothing Then
            pPlayer.closePlayer()
        End If
    End Sub

    Private Sub CheckAudio()
        If pPlayer IsNot Nothing Then
            ' The current audio is stopped before the song's audio is loaded, so two tracks do not
            ' overlap.
            pPlayer.StopAudio()
            If mySong IsNot Nothing Then
                pPlayer.setSongAudio(mySong)
            End If
        End If
    End Sub

    Private Sub WMPkeyUp(ByVal NewState As Integer)
        If Not mbkeydown Then
            ' Flips the flag on each call. The WMP key handler reads and clears it to drop the
            ' second event of a pair.
            mbkeydown = True
        Else
            mbkeydown = False
        End If

    End Sub


#End Region

#Region "perfnotes"


    Private Sub rtbNotes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtbNotes.DoubleClick
        ShowPerfNotes()
    End Sub

    Private Sub FullScreenNew_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Set before the redisplay so the resize path reruns the navigation selection and speed
        ' settings.
        mbTabletMode = True
        If pb IsNot Nothing Then
            If Not scFS.Panel2Collapsed Then

                DisplayPlaylist()
            End If

            ' listType 0 shows the song as part of a playlist. Any other value shows it on its
            ' own.
            If listType = 0 Then
                DisplayPLSong()
            Else
                DisplaySong()
            End If
        End If


    End Sub

#End Region

    Private Sub rtbNotes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rtbNotes.KeyDown
        ' Handled on KeyDown, KeyPress and KeyUp alike, so no key reaches the notes box.
        e.Handled = True 'Pge Up and pge Down cause problem here
    End Sub

    Private Sub rtbNotes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rtbNotes.KeyPress
        e.Handled = True 'Pge Up and pge Down cause problem here
    End Sub

    Private Sub rtbNotes_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rtbNotes.KeyUp
        e.Handled = True 'Pge Up and pge Down cause problem here
    End Sub

    Private Sub pb_AnnotationClicked(ByVal AnnotationIdx As Integer)
        ' Records the clicked annotation index for later copy and paste.
        intcurannotIdx = AnnotationIdx
    End Sub

    Private Sub tsbCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbCopy.Click
        'Paste is only available if copy is checked, and if true then if the conditions below apply to copy pasted annot
        'Otherwise it is unchecked from the start
        If tsbCopy.CheckState = CheckState.Checked Then
            ' Cleared on each new copy, so a failed copy does not leave an older XML ready to
            ' paste.
            mbCopied = False
            If Not mbStopAnnot And picviewer.AnnoteEditing Then
                Dim thisAnnot As Integer = 0
                ' An index below 0 means no annotation is selected.
                If thispicviewer.GetSelectedAnnotationIdx >= 0 Then
                    thisAnnot = thispicviewer.GetSelectedAnnotationIdx
                    'save annots to pge
                    Dim annotManager As AnnotationManager = thispicviewer.GetAnnotationManager
                    ' Pending edits are saved to the page first, so the copied XML matches what is
                    ' on screen. Nothing is copied if that save fails.
                    If annotManager.SaveAnnotationsToPage = GdPicture14.GdPictureStatus.OK Then
                        strannotxml = annotManager.GetAnnotationXML(thisAnnot)
                        If strannotxml <> "" Then
                            mbCopied = True
                            thispicviewer.Cursor = Cursors.Cross
                        End If
                    End If
                    ' The manager is closed whether or not the copy worked.
                    annotManager.Close()

                Else
                    AFmodule.ShowMessageBox("No annotation selected for copy", "Please select annotation to copy", "OK", "")
                    resetCopy(False)
                    Exit Sub
                End If

            Else
                'cant copy
                resetCopy(False)
                Exit Sub
            End If

            If mbCopied Then
                uncheckToolStripItems(sender)
                If pnlProps IsNot Nothing Then
                    pnlProps.Visible = False
                End If
            Else
                resetCopy(False)
            End If
            
        Else
            'toobar button unchecked
            If mbCopied And strannotxml <> "" Then
                'make sure it stays checked
                tsbCopy.CheckState = CheckState.Checked
            Else
                resetCopy(False)
            End If
        End If

        'if edit mode and annot selected and not pasting then copy xml text and set flag to paste
    End Sub

End Class
