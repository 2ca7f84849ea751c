' Loads one picture from picFolder into an image viewer, lets the user rotate, deskew, crop and
' adjust brightness and contrast, then saves the result as a new PNG. Each edit to the main viewer
' ends in SaveGraphicState, which clones the current image into a ten-slot undo array; Undo and
' Redo only move nUndoIDX and show the stored clone. Brightness and contrast work on a separate
' clone, rebuilt on every slider move and shown in a second viewer inside a popup, which Apply
' copies into the main viewer and Cancel releases. Saving sets the shared editImagePath and
' DialogResult, and CloseImage clears the viewer and releases the preview and every undo slot
' before the form closes.
Imports GdPicture14
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D

Public Class EditImage

    ''' <summary>
    ''' Hosts the main viewer; its ctl_CurrentImage is the handle that every edit changes and every
    ''' clone is taken from.
    ''' </summary>
    Dim editCtl As imagectl
    ''' <summary>
    ''' Handle of the adjustment preview, 0 when none is held; realTimeAdjust, Cancel and CloseImage
    ''' release it only when it is non-zero.
    ''' </summary>
    Dim clonedImageID As Integer = 0

    Dim picviewerpopupup As GdViewer
    Dim pImageCtl As imagectl

    ''' <summary>
    ''' The same viewer object as editCtl.mypb, assigned in CreateViewer; its PageCount of 0 makes
    ''' the tool buttons do nothing.
    ''' </summary>
    Private WithEvents picViewer As GdViewer

    Dim mbFiltersApplied As Boolean = False
    Dim mbRotated As Boolean = False
    Dim mbAutoDeskew As Boolean = False

    Dim intPartID As Integer = 0
    ''' <summary>
    ''' Counts 90-degree turns from tsRotate; it only grows, so four clicks leave 4 rather than 0.
    ''' </summary>
    Dim intRotate As Integer = 0
    Dim intAction As Integer = 0

    ''' <summary>
    ''' Set after a crop, then read and cleared by AreaSelected or cleared by resetAllEffects.
    ''' </summary>
    Dim mbCropped As Boolean
    Dim ImageID As Integer
    Dim oGdPictureImaging As GdPictureImaging

    Private Sub EditImage_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.SplitContainer1.BackColor = CurrentUser.mainBackColour
        Me.SplitContainer3.BackColor = CurrentUser.mainBackColour

        settoolstrip(toolstripEdit)
        settoolstrip(toolstripSave)
        settoolstrip(toolStripAdjust)
        settoolstrip(ToolStrip1)


        ' Must exist before CreateViewer, because CreateViewer calls SaveGraphicState, which
        ' clones through this object.
        oGdPictureImaging = New GdPicture14.GdPictureImaging
        CreateViewer()

        With tbContrast
            .ButtonSignColor = CurrentUser.controlForeColour
            .BackColor = CurrentUser.controlBackColour
            .ForeColor = CurrentUser.controlForeColour
        End With

        With tbBrightness
            .ButtonSignColor = CurrentUser.controlForeColour
            .BackColor = CurrentUser.controlBackColour
            .ForeColor = CurrentUser.controlForeColour
        End With

        With AutoLabel3
            .BackColor = CurrentUser.mainBackColour
            .Font = New Drawing.Font(My.Settings.fontctl.FontFamily, CurrentUser.ctlFontsize, FontStyle.Regular)
            .ForeColor = CurrentUser.controlForeColour
        End With
        With AutoLabel4
            .BackColor = CurrentUser.mainBackColour
            .Font = New Drawing.Font(My.Settings.fontctl.FontFamily, CurrentUser.ctlFontsize, FontStyle.Regular)
            .ForeColor = CurrentUser.controlForeColour
        End With
    End Sub


    ''' <summary>
    ''' Loads the file picFolder\editImagePath into a new image control, fits it to the panel and
    ''' docks it on the right.
    ''' </summary>
    Private Sub CreateViewer()
        editCtl = New imagectl

        With editCtl.mypb
            .Dock = DockStyle.Fill
            .BackColor = CurrentUser.mainBackColour

            editCtl.displaySingleImage(picFolder & "\" & editImagePath)

            .SetZoomFitViewer()

            ' Area selection mode lets the user draw the rectangle that makes IsRect true for
            ' cropping and for saving a selected area.
            .MouseMode = ViewerMouseMode.MouseModeAreaSelection
            picViewer = editCtl.mypb
            editCtl.AnnotateMe = False
            SplitContainer1.Panel2.Controls.Add(picViewer)

        End With

        ' Keeps the loaded image as the first undo state.
        SaveGraphicState()

    End Sub

    Private Sub resetAllEffects()
        mbCropped = False
        resetEffects()
        intAction = 0
    End Sub

#Region "Image operations"


    ''' <summary>
    ''' Any error during release is swallowed, so closing the form still goes ahead.
    ''' </summary>
    Private Sub CloseImage()

        If Not editCtl Is Nothing Then
            Try
                editCtl.clearImage()
                editCtl.AnnotLoaded = False

                If ImageID <> 0 Then oGdPictureImaging.ReleaseGdPictureImage(ImageID)
                ImageID = 0
                If clonedImageID <> 0 Then oGdPictureImaging.ReleaseGdPictureImage(clonedImageID)
                clonedImageID = 0

                ' Each slot is zeroed after release, so no handle can be freed a second time.
                For i As Integer = 0 To UNDO_LEVEL - 1
                    If arImagesUndo(i) <> 0 Then
                        oGdPictureImaging.ReleaseGdPictureImage(arImagesUndo(i))
                        arImagesUndo(i) = 0
                    End If
                Next

            Catch ex As Exception

            End Try
        End If
    End Sub


#End Region

#Region "Tool operations"


    ''' <summary>
    ''' The first click builds the preview viewer; later clicks reuse it and release the old preview
    ''' first. The popup is 80% of the form and centred: a 1000 by 700 form gives an 800 by 560
    ''' popup at (100, 70).
    ''' </summary>
    Private Sub tsAdjust_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsAdjust.Click
        'Brightness / Contrast
        If Not pImageCtl Is Nothing Then
            ' Releasing a preview that shares the main image's handle would free the picture the
            ' main viewer still shows.
            If clonedImageID <> editCtl.ctl_CurrentImage Then
                oGdPictureImaging.ReleaseGdPictureImage(clonedImageID)
            End If
        Else
            pImageCtl = New imagectl
            pImageCtl.intExtraWidth = 0
            picviewerpopupup = pImageCtl.mypb
            With picviewerpopupup
                .Dock = DockStyle.Fill

                .DocumentAlignment = ViewerDocumentAlignment.DocumentAlignmentMiddleCenter
                .MouseMode = ViewerMouseMode.MouseModeDefault
                .BackColor = Color.DarkGray

                Me.SplitContainer3.Panel2.Controls.Add(picviewerpopupup)

            End With
        End If

        ' Sliders go back to zero before cloning, so they match the unadjusted clone shown first.
        resetEffects()

        clonedImageID = oGdPictureImaging.CreateClonedGdPictureImage(editCtl.ctl_CurrentImage)

        If clonedImageID <> 0 Then
            picviewerpopupup.ZoomMode = ViewerZoomMode.ZoomModeFitToViewer
            pccAdjust.Height = CInt(Me.Height * 0.8)
            pccAdjust.Width = CInt(Me.Width * 0.8)

            pccAdjust.ShowPopup(New Point(CInt((Me.Width - pccAdjust.Width) / 2), CInt((Me.Height - pccAdjust.Height) / 2)))
            pImageCtl.displayfromExternalImage(clonedImageID)

        End If
    End Sub


#Region "btnApply_Click"
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        ' The main viewer's image is released, unless an undo slot holds it (after Undo or Redo),
        ' and replaced by its own clone of the adjusted preview. The preview handle is then
        ' zeroed, so later slider moves and Cancel do not release it.
        If Array.IndexOf(arImagesUndo, editCtl.ctl_CurrentImage) < 0 Then picViewer.ReleaseGdPictureImage(editCtl.ctl_CurrentImage)
        ' Cloned so the main viewer gets a handle separate from the preview's.
        Dim lngNewImage As Integer = oGdPictureImaging.CreateClonedGdPictureImage(clonedImageID)

        editCtl.displayfromExternalImage(lngNewImage)
        pImageCtl.clearImage()

        clonedImageID = 0

        pccAdjust.HidePopup()
        ' Records the applied result as a new undo state, which also drops any redo states.
        SaveGraphicState()
    End Sub

#End Region

    ''' <summary>
    ''' Leaves the main image untouched and records no undo state.
    ''' </summary>
    Private Sub tsbCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCancel.Click
        If clonedImageID <> 0 Then oGdPictureImaging.ReleaseGdPictureImage(clonedImageID)
        clonedImageID = 0
        pImageCtl.clearImage()

        resetEffects()
        pccAdjust.HidePopup()
        mbFiltersApplied = False
    End Sub

    Dim curBrightness As Integer = 0
    Dim curContrast As Integer = 0

    Dim prevBrightness As Integer = 0
    Dim prevContrast As Integer = 0

    Dim AdjustImageID As Integer = 0

    ''' <summary>
    ''' Stores the new value and rebuilds the preview from the original image.
    ''' </summary>
    Private Sub tbContrast_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbContrast.Scroll
        lblcontrast.Text = tbContrast.Value.ToString
        prevContrast = curContrast
        curContrast = tbContrast.Value
        realTimeAdjust()

    End Sub

    Private Sub tbBrightness_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbBrightness.Scroll
        lblBrightness.Text = tbBrightness.Value.ToString
        prevBrightness = curBrightness
        curBrightness = tbBrightness.Value
        realTimeAdjust()

    End Sub

    ''' <summary>
    ''' Zeroes the stored values directly, so the next preview starts unadjusted; the prev values
    ''' are left as they were.
    ''' </summary>
    Private Sub resetEffects()
        tbBrightness.Value = 0
        tbContrast.Value = 0
        lblBrightness.Text = "0"
        lblcontrast.Text = "0"
        curContrast = 0
        curBrightness = 0

    End Sub
    ''' <summary>
    ''' Always starts from a fresh clone of the main image, so changes do not pile up: moving
    ''' brightness to 10 and then to 20 gives 20 over the original, not 30. A zero value skips its
    ''' call, and DoEvents repaints the preview while the slider is dragged. Errors are swallowed,
    ''' and the preview keeps its last image.
    ''' </summary>
    Private Sub realTimeAdjust()
        Try

            ' The old preview is released before it is replaced, so slider moves hold one preview
            ' handle at a time.
            If clonedImageID <> 0 Then oGdPictureImaging.ReleaseGdPictureImage(clonedImageID)
            clonedImageID = oGdPictureImaging.CreateClonedGdPictureImage(editCtl.ctl_CurrentImage)

            If curBrightness <> 0 Then
                oGdPictureImaging.SetBrightness(clonedImageID, curBrightness)
            End If

            If curContrast <> 0 Then
                oGdPictureImaging.SetContrast(clonedImageID, curContrast)
            End If

            pImageCtl.displayfromExternalImage(clonedImageID)
            Application.DoEvents()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The deskewed image becomes a new undo state.
    ''' </summary>
    Private Sub tsAutoDeskew_Click(sender As System.Object, e As System.EventArgs) Handles tsAutoDeskew.Click
        If picViewer.PageCount = 0 Then Exit Sub

        editCtl.AutoDeskewImage()
        Application.DoEvents()
        SaveGraphicState()
    End Sub


    ''' <summary>
    ''' Turns the image 90 degrees per click and records the result as an undo state.
    ''' </summary>
    Private Sub tsRotate_Click(sender As System.Object, e As System.EventArgs) Handles tsRotate.Click
        If picViewer.PageCount = 0 Then Exit Sub
        editCtl.imgRotate(90)
        Application.DoEvents()
        intRotate += 1

        SaveGraphicState()
    End Sub

    Private Sub tsFitScreen_Click(sender As System.Object, e As System.EventArgs) Handles tsFitScreen.Click
        If picViewer.PageCount = 0 Then Exit Sub
        picViewer.ZoomMode = ViewerZoomMode.ZoomModeFitToViewer
    End Sub

    Private Sub tsActual_Click(sender As System.Object, e As System.EventArgs) Handles tsActual.Click
        If picViewer.PageCount = 0 Then Exit Sub
        picViewer.ZoomMode = ViewerZoomMode.ZoomMode100
    End Sub

    Private Sub tsZoomIn_Click(sender As System.Object, e As System.EventArgs) Handles tsZoomIn.Click
        If picViewer.PageCount = 0 Then Exit Sub
        picViewer.ZoomIN()
    End Sub

    Private Sub tsZoomOut_Click(sender As System.Object, e As System.EventArgs) Handles tsZoomOut.Click
        If picViewer.PageCount = 0 Then Exit Sub
        picViewer.ZoomOUT()
    End Sub

    Dim mbSel As Boolean
    Dim nTop_c As Integer
    Dim nLeft_c As Integer
    Dim nWidth_c As Integer
    Dim nHeight_c As Integer
    ''' <summary>
    ''' rl, rt, rw and rh receive the selection rectangle in document coordinates.
    ''' </summary>
    Dim rl As Integer = 0
    Dim rt As Integer = 0
    Dim rw As Integer = 0
    Dim rh As Integer = 0

    ''' <summary>
    ''' A live rectangle is preferred. Without one, the stored crop coordinates are given once after
    ''' a crop, because mbCropped is cleared, so a second call returns False.
    ''' </summary>
    Private Function AreaSelected() As Boolean
        'Confirm valid area given
        If picViewer.IsRect = True Then
            picViewer.GetRectCoordinatesOnDocument(rl, rt, rw, rh)
            Return True
        Else
            If mbCropped = True Then
                rl = nLeft_c : rt = nTop_c : rw = nWidth_c : rh = nHeight_c
                mbCropped = False
                Return True
            End If
            Return False
        End If
    End Function

    ''' <summary>
    ''' Reads the selection into rl to rh, crops, records the undo state and only then sets
    ''' mbCropped.
    ''' </summary>
    Private Sub tsCrop_Click(sender As System.Object, e As System.EventArgs) Handles tsCrop.Click
        If picViewer.PageCount = 0 Then Exit Sub
        'Confirm valid area given
        If picViewer.IsRect = True Then
            picViewer.GetRectCoordinatesOnDocument(rl, rt, rw, rh)
            editCtl.imgCrop()
            SaveGraphicState()
            mbCropped = True
        Else
            ShowMessageBox(getLangMessage("No area selected") & "!", getLangMessage("Select a crop area"), "OK", "")
        End If
    End Sub

#End Region

#Region "Undo / Redo "

    Const UNDO_LEVEL As Integer = 10
    Dim arImagesUndo(UNDO_LEVEL - 1) As Integer
    ''' <summary>
    ''' Starts at -1, so the first SaveGraphicState fills slot 0.
    ''' </summary>
    Dim nUndoIDX As Integer = -1

    ''' <summary>
    ''' Keeps up to UNDO_LEVEL cloned images, slot 0 oldest. When the ten slots are full the oldest
    ''' is released and the rest shift down one, so the index stays at 9 and slot 9 is overwritten
    ''' below. Otherwise every slot from the new index up is released, which drops the redo states:
    ''' after three saves (index 2), undoing twice to index 0 and saving again leaves index 1 and
    ''' frees slots 1 to 9 before slot 1 is filled again.
    ''' </summary>
    Private Sub SaveGraphicState()

        tsRedo.Enabled = False
        nUndoIDX += 1

        If nUndoIDX > UNDO_LEVEL - 1 Then
            oGdPictureImaging.ReleaseGdPictureImage(arImagesUndo(0))
            For i As Integer = 0 To UNDO_LEVEL - 2
                arImagesUndo(i) = arImagesUndo(i + 1)
                nUndoIDX = UNDO_LEVEL - 1
            Next
        Else
            For i As Integer = nUndoIDX To UNDO_LEVEL - 1
                If arImagesUndo(i) <> 0 Then
                    oGdPictureImaging.ReleaseGdPictureImage(arImagesUndo(i))
                    arImagesUndo(i) = 0
                End If
            Next
        End If
        arImagesUndo(nUndoIDX) = oGdPictureImaging.CreateClonedGdPictureImage(editCtl.ctl_CurrentImage)

        If nUndoIDX > 0 Then
            tsUndo.Enabled = True
        Else
            tsUndo.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Steps back one slot and shows the stored clone. The slot stays in the array while the viewer
    ''' shows it, which is why btnApply checks arImagesUndo before releasing. From index 2, Undo
    ''' shows slot 1, and Undo stays enabled because slot 0 is filled.
    ''' </summary>
    Private Sub Undo()

        If nUndoIDX <= 0 Then
            tsUndo.Enabled = False
            Exit Sub
        End If

        nUndoIDX -= 1

        editCtl.displayfromExternalImage(arImagesUndo(nUndoIDX))
        tsRedo.Enabled = True

        If nUndoIDX = 0 Then
            tsUndo.Enabled = False
            Exit Sub
        End If

        If arImagesUndo(nUndoIDX - 1) = 0 Then
            tsUndo.Enabled = False
        Else
            tsUndo.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Moves forward only while the next slot is non-zero; SaveGraphicState zeroes the slots above
    ''' a new save, so Redo finds nothing after a fresh edit. At index 9 it stops at once.
    ''' </summary>
    Private Sub Redo()

        If nUndoIDX >= UNDO_LEVEL - 1 Then
            tsRedo.Enabled = False
            Exit Sub
        End If

        If arImagesUndo(nUndoIDX + 1) = 0 Then
            tsRedo.Enabled = False
            Exit Sub
        End If

        nUndoIDX += 1

        editCtl.displayfromExternalImage(arImagesUndo(nUndoIDX))
        tsUndo.Enabled = True

        If nUndoIDX = UNDO_LEVEL - 1 Then
            tsRedo.Enabled = False
            Exit Sub
        End If


        If arImagesUndo(nUndoIDX + 1) = 0 Then
            tsRedo.Enabled = False
        Else
            tsRedo.Enabled = True
        End If

    End Sub

    Private Sub tsUndo_Click(sender As System.Object, e As System.EventArgs) Handles tsUndo.Click
        Undo()
    End Sub

    Private Sub tsRedo_Click(sender As System.Object, e As System.EventArgs) Handles tsRedo.Click
        Redo()
    End Sub

#End Region

#Region "Save images"

    ''' <summary>
    ''' gAddImage is set before saving so the caller can tell which button saved the picture.
    ''' </summary>
    Private Sub tsUpdatePage_Click(sender As System.Object, e As System.EventArgs) Handles tsUpdatePage.Click
        gAddImage = False
        saveImage()
    End Sub

    ''' <summary>
    ''' The outer Try swallows any error left over, including one thrown by the message box in the
    ''' inner handler.
    ''' </summary>
    Private Sub saveImage()
        Dim oldImagePath As String = editImagePath
        Try

            Try
                If picViewer.PageCount = 0 Then Exit Try

                If picViewer.IsRect() = True Then
                    ' A crop made here changes only the saved picture and records no undo state,
                    ' since the form closes after a save.
                    If ShowMessageBox(langMusicEditor("Save selected area only?"), langMusicEditor("Choose area to save"), "Yes", "No") = Windows.Forms.DialogResult.OK Then
                        editCtl.imgCrop()
                    End If
                End If

                ' The new name is written to the shared editImagePath so the caller can find the
                ' saved file. It is stamped to the millisecond on the 24-hour clock, so it names no
                ' earlier page.
                editImagePath = ("PM5_modify_" & Format(Now, "yyMMdd_HH_mm_ss_fff") & ".png")
                editCtl.savePNG(picFolder & "\" & editImagePath)
                ' savePNG reports no failure, so the file itself is checked.
                If Not My.Computer.FileSystem.FileExists(picFolder & "\" & editImagePath) Then Throw New IO.IOException(getAnnotMessage("Save failed"))


                ' DialogResult is set before the images are released and the form is closed.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                CloseImage()
                Me.Close()

            Catch ex As Exception
                ' Restoring the old name leaves the caller pointing at the file that was opened.
                editImagePath = oldImagePath
                ShowMessageBox(ex.Message, getLangMessage("Save"), "OK", "")
            End Try

        Catch ex As Exception
        End Try
    End Sub


#End Region


    ''' <summary>
    ''' Same save as tsUpdatePage, with gAddImage set to True instead.
    ''' </summary>
    Private Sub tsAddPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsAddPage.Click
        gAddImage = True

        saveImage()
    End Sub

    ''' <summary>
    ''' Releases every image and closes with Cancel, leaving editImagePath as it was.
    ''' </summary>
    Private Sub tsCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsCancel.Click
        CloseImage()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
