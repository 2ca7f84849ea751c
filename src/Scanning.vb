' Runs a scanning window that lists TWAIN or WIA devices in one shared combo, acquires a grayscale
' page into a GdPicture image, and lets the user rotate, crop, deskew and adjust brightness and
' contrast before saving each page as a PNG in picFolder. Each edit changes the image held by
' editCtl. SaveGraphicState then snapshots it into a ten-slot undo array, and the edit is logged
' as a ScanAction in pActions so that adjustimage can replay the same steps on a rescan. Saved
' file names collect in pimages, which tsbSave_Click passes to a SongEditor parent and
' tsCancel_Click deletes. GdPicture image IDs are released explicitly, and a value of 0 marks an
' empty slot throughout.
Imports GdPicture14
Imports System.Math
Public Class Scanning

    ''' <summary>
    ''' One recorded edit. intActionType selects the work done in performAction: 0 rotate, 1 crop, 2
    ''' brightness/contrast, 3 deskew. The handlers that create an action fill only the fields for
    ''' its type.
    ''' </summary>
    Private Class ScanAction
        Public intActionType As Integer
        Public rectL As Integer = 0
        Public rectT As Integer = 0
        Public rectW As Integer = 0
        Public rectH As Integer = 0
        Public bValue As Integer
        Public cValue As Integer
        Public rotateValue As Integer
        ''' <summary>
        ''' adjustimage skips an action when this is False; every handler shown sets it to True.
        ''' </summary>
        Public applyAction As Boolean = True

        ''' <summary>
        ''' Re-applies the edit to the image shown in imgctl. Type 0 turns 90 degrees each time and
        ''' does not read rotateValue, so one action per click is what reproduces repeated
        ''' rotations. Type 1 puts the stored rectangle back on the viewer first, because imgCrop
        ''' takes no coordinates, the same as in tsCrop_Click.
        ''' </summary>
        Public Sub performAction(ByVal imgctl As imagectl, ByVal pViewer As GdViewer)
            Select Case intActionType
                Case 0
                    imgctl.imgRotate(90)
                Case 1
                    pViewer.SetRectCoordinatesOnDocument(rectL, rectT, rectW, rectH)
                    imgctl.imgCrop()
                Case 2
                    If Not (pViewer Is Nothing) Then
                        If (pViewer.PageCount > 0) Then
                            ' An empty viewer or a zero/zero adjustment is skipped.
                            If (bValue <> 0) Or (cValue <> 0) Then
                                imgctl.ApplyImageFilters(False, False, False, False, bValue, cValue)
                                Application.DoEvents()
                            End If
                        End If
                    End If
                Case 3
                    imgctl.AutoDeskewImage()
            End Select

        End Sub
    End Class

    ''' <summary>
    ''' Holds the page being edited; its ctl_CurrentImage is the source of every clone taken for
    ''' adjusting, undo snapshots, previews and saves.
    ''' </summary>
    Private editCtl As imagectl
    ''' <summary>
    ''' Working copy shown in the adjust popup. realTimeAdjust replaces it on each slider move, and
    ''' btnApply_Click or tsbCancel_Click end its use by setting it back to 0.
    ''' </summary>
    Private clonedImageID As Integer = 0

    Private picviewerpopupup As GdViewer
    Private pImageCtl As imagectl
    ''' <summary>
    ''' Set in CreateViewer to editCtl.mypb, so its page count, zoom and selection rectangle all
    ''' describe the image being edited.
    ''' </summary>
    Private WithEvents picViewer As GdViewer
    Private mbFiltersApplied As Boolean = False

    Private mbRotated As Boolean = False
    Private mbAutoDeskew As Boolean = False
    Private intPartID As Integer = 0
    Private intRotate As Integer = 0
    ''' <summary>
    ''' Number of actions recorded since the last reset; new actions are inserted after this
    ''' position in pActions.
    ''' </summary>
    Private intAction As Integer = 0
    Private mbCropped As Boolean = False
    ''' <summary>
    ''' Image returned by the last acquisition; getScanImage treats 0 as a failed scan.
    ''' </summary>
    Private ImageID As Integer
    Private Const UNDO_LEVEL As Integer = 10
    ''' <summary>
    ''' Undo history of cloned image IDs; slot nUndoIDX holds the current state and a 0 slot is
    ''' empty.
    ''' </summary>
    Private arImagesUndo(UNDO_LEVEL - 1) As Integer
    ''' <summary>
    ''' -1 means no state is saved yet, so the next SaveGraphicState writes slot 0.
    ''' </summary>
    Private nUndoIDX As Integer = -1
    Private mbSel As Boolean
    ''' <summary>
    ''' When mbCropped is set and no selection is drawn, AreaSelected uses these four fields as the
    ''' crop rectangle.
    ''' </summary>
    Private nTop_c As Integer
    Private nLeft_c As Integer
    Private nWidth_c As Integer
    Private nHeight_c As Integer
    ''' <summary>
    ''' Last rectangle read from the viewer selection or from the stored crop fields; saveImage and
    ''' PreviewFS crop their clones with it.
    ''' </summary>
    Private rl As Integer = 0
    Private rt As Integer = 0
    Private rw As Integer = 0
    Private rh As Integer = 0
    Private curBrightness As Integer = 0
    Private curContrast As Integer = 0
    Private prevBrightness As Integer = 0
    Private prevContrast As Integer = 0
    Private AdjustImageID As Integer = 0
    ''' <summary>
    ''' 1-based VB Collection of ScanAction objects, replayed in order by adjustimage.
    ''' </summary>
    Private pActions As Collection = New Collection
    ''' <summary>
    ''' File names without folder of the pages saved into picFolder during this session.
    ''' </summary>
    Public pimages As List(Of String)
    Public activeParent As System.Windows.Forms.Form

    Private oGdPictureImaging As New GdPictureImaging()
    ''' <summary>
    ''' Added to the number of saved pages to build the labels shown in lbImages.
    ''' </summary>
    Public intStartPageNo As Integer
    ''' <summary>
    ''' True while Scanning_Load sets the DPI combo, so that change does not reset the recorded
    ''' actions.
    ''' </summary>
    Private mbfirst As Boolean = True

    ''' <summary>
    ''' True while tsTwain holds the TWAIN list; it stops DisplayTwainDevices from enumerating
    ''' again.
    ''' </summary>
    Private mbAddedTwain As Boolean = False
    Private curTwainIndex As Integer = 0
    Private curWIAIndex As Integer = 0
    ''' <summary>
    ''' Chooses which device family tsTwain lists and which acquisition routine getScanImage calls.
    ''' </summary>
    Private mbTwain As Boolean = True

    ''' <summary>
    ''' Releases every GdPicture image the form holds, then disposes the viewer. Any exception is
    ''' swallowed so the close goes ahead.
    ''' </summary>
    Private Sub Scanning_FormClosing(ByVal sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ClearImages()
            picViewer.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' F5 opens the same preview as the preview button.
    ''' </summary>
    Private Sub Scanning_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F5 Then
            PreviewFS()
        End If
    End Sub

    ''' <summary>
    ''' mbfirst brackets the DPI selection so its change handler leaves the action log alone.
    ''' Devices are listed before pimages is created and the split container is shown.
    ''' </summary>
    Private Sub Scanning_Load(sender As Object, e As EventArgs) Handles Me.Load

        mbfirst = True
        tsDPI.SelectedIndex = 1
        mbfirst = False
        Me.BackColor = CurrentUser.mainBackColour
        SplitContainer1.Visible = False
        SplitContainer1.BackColor = CurrentUser.mainBackColour
        SplitContainer3.BackColor = CurrentUser.mainBackColour
        settoolstrip(toolstripEdit)
        settoolstrip(toolstripSave)
        settoolstrip(toolStripAdjust)
        settoolstrip(ToolStrip1)
        setPanel(TableLayoutPanel1)
        oGdPictureImaging = New GdPictureImaging()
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
            .Font = New System.Drawing.Font(My.Settings.fontctl.FontFamily, CurrentUser.ctlFontsize, FontStyle.Regular)
            .ForeColor = CurrentUser.controlForeColour
        End With

        With AutoLabel4
            .BackColor = CurrentUser.mainBackColour
            .Font = New System.Drawing.Font(My.Settings.fontctl.FontFamily, CurrentUser.ctlFontsize, FontStyle.Regular)
            .ForeColor = CurrentUser.controlForeColour
        End With

        With lbImages
            .Font = New Font(My.Settings.fontctl.FontFamily, CurrentUser.ctlFontsize, FontStyle.Regular)
            .BackColor = CurrentUser.controlBackColour
            .ForeColor = CurrentUser.controlForeColour
        End With
        CheckDevices()

        pimages = New List(Of String)
        SplitContainer1.Visible = True
    End Sub

    ''' <summary>
    ''' Builds the edit control and docks its viewer in the right-hand panel. Assigning picViewer
    ''' here connects the WithEvents field to that same viewer.
    ''' </summary>
    Private Sub CreateViewer()

        editCtl = New imagectl
        With editCtl.mypb
            .Dock = DockStyle.Fill
            .BackColor = CurrentUser.mainBackColour
            .SetZoomFitViewer()
            .MouseMode = ViewerMouseMode.mode_selectandpan
            picViewer = editCtl.mypb
        End With
        editCtl.AnnotateMe = False

        SplitContainer1.Panel2.Controls.Add(picViewer)
    End Sub
    ''' <summary>
    ''' Empties the action log, sets intAction to 0 and sets the sliders back to zero, so a
    ''' following scan has nothing to replay.
    ''' </summary>
    Private Sub resetAllEffects()
        pActions = New Collection
        mbCropped = False
        mbCropped = False
        resetEffects()
        intAction = 0
    End Sub
    Private Sub CloseImage()
        If Not editCtl Is Nothing Then
            Try
                editCtl.clearImage()
                editCtl.AnnotLoaded = False
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Releases the scanned image, the adjust clone and every undo snapshot. It then disables undo
    ''' and redo and sets nUndoIDX to -1 so the history restarts at slot 0. If a release throws, the
    ''' remaining releases are skipped, but the buttons and the index are still reset.
    ''' </summary>
    Public Sub ClearImages()

        Try
            CloseImage()
            If ImageID <> 0 Then oGdPictureImaging.ReleaseGdPictureImage(ImageID)
            ImageID = 0
            If clonedImageID <> 0 Then
                oGdPictureImaging.ReleaseGdPictureImage(clonedImageID)
            End If
            clonedImageID = 0
            For i = 0 To UNDO_LEVEL - 1
                If arImagesUndo(i) <> 0 Then
                    oGdPictureImaging.ReleaseGdPictureImage(arImagesUndo(i))
                    arImagesUndo(i) = 0
                End If
            Next

        Catch ex As Exception

        End Try
        tsUndo.Enabled = False
        tsRedo.Enabled = False
        nUndoIDX = -1
    End Sub


    ''' <summary>
    ''' Opens the brightness/contrast popup on a fresh clone of the current image. The popup viewer
    ''' is built on first use only. Later calls release the previous clone unless it is the image
    ''' editCtl is now showing.
    ''' </summary>
    Private Sub tsAdjust_Click(sender As Object, e As EventArgs) Handles tsAdjust.Click

        If Not pImageCtl Is Nothing Then
            If clonedImageID <> editCtl.ctl_CurrentImage Then
                oGdPictureImaging.ReleaseGdPictureImage(clonedImageID)
            End If
        Else
            pImageCtl = New imagectl
            pImageCtl.intExtraWidth = 0
            picviewerpopupup = pImageCtl.mypb
            With picviewerpopupup
                .Dock = DockStyle.Fill
                .DocumentAlignment = ViewerDocumentAlignment.dalign_Center
                .MouseMode = ViewerMouseMode.mode_none
                .BackColor = Color.DarkGray
            End With
            SplitContainer3.Panel2.Controls.Add(picviewerpopupup)
        End If
        resetEffects()
        clonedImageID = oGdPictureImaging.CreateClonedGdPictureImage(editCtl.ctl_CurrentImage)
        If clonedImageID <> 0 Then

            picviewerpopupup.ZoomMode = GdPicture14.ViewerZoomMode.ZoomModeFitToViewer

            ' The popup takes 80% of the form and is centred. For a 1000 x 800 form it is 800 x
            ' 640, placed at (100, 80).
            pccAdjust.Height = CInt(Me.Height * 0.8)
            pccAdjust.Width = CInt(Me.Width * 0.8)
            pccAdjust.ShowPopup(New Drawing.Point(CInt((Me.Width - pccAdjust.Width) / 2), CInt((Me.Height - pccAdjust.Height) / 2)))
            pImageCtl.displayfromExternalImage(clonedImageID)

        End If
    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        ' The displayed image is released only when it is neither the scanned original nor an undo
        ' snapshot. ClearImages, Undo and Redo still use those IDs.
        If editCtl.ctl_CurrentImage <> 0 AndAlso editCtl.ctl_CurrentImage <> ImageID AndAlso Array.IndexOf(arImagesUndo, editCtl.ctl_CurrentImage) < 0 Then
            picViewer.ReleaseGdPictureImage(editCtl.ctl_CurrentImage)
        End If
        ' editCtl gets its own clone, so clearing the popup and zeroing clonedImageID do not
        ' affect what is now being edited.
        Dim tmpid As Integer = oGdPictureImaging.CreateClonedGdPictureImage(clonedImageID)
        editCtl.displayfromExternalImage(tmpid)
        pImageCtl.clearImage()
        clonedImageID = 0
        pccAdjust.HidePopup()
        ' The adjusted image becomes a new undo state before the action is logged.
        SaveGraphicState()
        Dim ascan As New ScanAction

        ascan.intActionType = 2
        ascan.bValue = curBrightness
        ascan.cValue = curContrast
        ascan.applyAction = True
        ' Collection.Add with the After argument inserts after position intAction. intAction
        ' counts the adds since the last reset, so it normally equals pActions.Count. With 2
        ' actions and intAction 2, the new one goes after item 2, which is the end. At 0 the Else
        ' branch appends.
        If (intAction >= 1 And intAction <= pActions.Count) Then
            pActions.Add(ascan, , , intAction)
        Else
            pActions.Add(ascan)
        End If
        intAction += 1
    End Sub

    ''' <summary>
    ''' Abandons the popup without touching editCtl and sets the sliders back to zero.
    ''' </summary>
    Private Sub tsbCancel_Click(sender As Object, e As EventArgs) Handles tsbCancel.Click
        If (clonedImageID <> 0) Then oGdPictureImaging.ReleaseGdPictureImage(clonedImageID)
        clonedImageID = 0
        pImageCtl.clearImage()
        resetEffects()
        pccAdjust.HidePopup()
        mbFiltersApplied = False
    End Sub

    ''' <summary>
    ''' Each move re-renders the popup preview from the unadjusted current image.
    ''' </summary>
    Private Sub tbContrast_Scroll(sender As Object, e As EventArgs) Handles tbContrast.Scroll
        lblcontrast.Text = tbContrast.Value.ToString()
        prevContrast = curContrast
        curContrast = tbContrast.Value
        realTimeAdjust()
    End Sub

    Private Sub tbBrightness_Scroll(sender As Object, e As EventArgs) Handles tbBrightness.Scroll
        lblBrightness.Text = tbBrightness.Value.ToString()
        prevBrightness = curBrightness
        curBrightness = tbBrightness.Value
        realTimeAdjust()
    End Sub
    Private Sub resetEffects()
        tbBrightness.Value = 0
        tbContrast.Value = 0
        lblBrightness.Text = "0"
        lblcontrast.Text = "0"
        curContrast = 0
        curBrightness = 0
    End Sub

    ''' <summary>
    ''' Builds a new clone of editCtl's image on every call, so each slider value is applied once to
    ''' the original and does not stack on the previous preview. For example, brightness moved to 10
    ''' and then to 20 gives one SetBrightness(20), not 30. Zero values are skipped. An exception
    ''' leaves the last preview on screen.
    ''' </summary>
    Private Sub realTimeAdjust()
        Try
            If (clonedImageID <> 0) Then oGdPictureImaging.ReleaseGdPictureImage(clonedImageID)
            clonedImageID = oGdPictureImaging.CreateClonedGdPictureImage(editCtl.ctl_CurrentImage)

            If clonedImageID <> 0 Then

                If curBrightness <> 0 Then
                    oGdPictureImaging.SetBrightness(clonedImageID, curBrightness)
                End If

                If curContrast <> 0 Then
                    oGdPictureImaging.SetContrast(clonedImageID, curContrast)
                End If
                pImageCtl.displayfromExternalImage(clonedImageID)
                Application.DoEvents()

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Replays every enabled action on editCtl in recorded order. The replayed steps do not call
    ''' SaveGraphicState, so after a scan the undo history starts from the raw acquired image.
    ''' </summary>
    Private Sub adjustimage()

        Dim c As Integer = pActions.Count
        For i = 1 To c
            Dim ascan As ScanAction = CType(pActions(i), ScanAction)
            If ascan.applyAction Then
                ascan.performAction(editCtl, picViewer)
            End If
            ascan = Nothing
        Next

    End Sub

    ''' <summary>
    ''' Like the other edits, this changes editCtl, takes an undo snapshot and logs the action for
    ''' replay.
    ''' </summary>
    Private Sub tsAutoDeskew_Click(sender As Object, e As EventArgs) Handles tsAutoDeskew.Click

        If (picViewer.PageCount <> 0) Then
            editCtl.AutoDeskewImage()
            Application.DoEvents()
            SaveGraphicState()
            Dim ascan As New ScanAction

            ascan.intActionType = 3
            ascan.applyAction = True
            If (intAction >= 1 And intAction <= pActions.Count) Then
                pActions.Add(ascan, , , intAction)
            Else
                pActions.Add(ascan)
            End If
            intAction += 1
        End If
    End Sub

    ''' <summary>
    ''' intRotate counts rotations since the form opened and is stored in the action, while replay
    ''' turns 90 degrees per action.
    ''' </summary>
    Private Sub tsRotate_Click(sender As Object, e As EventArgs) Handles tsRotate.Click

        If (picViewer.PageCount <> 0) Then
            editCtl.imgRotate(90)
            Application.DoEvents()
            intRotate += 1
            SaveGraphicState()
            Dim ascan As New ScanAction

            ascan.intActionType = 0
            ascan.rotateValue = intRotate
            ascan.applyAction = True
            If (intAction >= 1 And intAction <= pActions.Count) Then
                pActions.Add(ascan, , , intAction)
            Else
                pActions.Add(ascan)
            End If
            intAction += 1
        End If
    End Sub

    ''' <summary>
    ''' The zoom buttons act only when a page is loaded.
    ''' </summary>
    Private Sub tsFitScreen_Click(sender As Object, e As EventArgs) Handles tsFitScreen.Click
        If (picViewer.PageCount <> 0) Then picViewer.ZoomMode = ViewerZoomMode.ZoomModeFitToViewer
    End Sub

    Private Sub tsActual_Click(sender As Object, e As EventArgs) Handles tsActual.Click
        If (picViewer.PageCount <> 0) Then picViewer.ZoomMode = ViewerZoomMode.ZoomModeActualSize
    End Sub

    Private Sub tsZoomIn_Click(sender As Object, e As EventArgs) Handles tsZoomIn.Click
        If (picViewer.PageCount <> 0) Then picViewer.ZoomIN()
    End Sub

    Private Sub tsZoomOut_Click(sender As Object, e As EventArgs) Handles tsZoomOut.Click
        If (picViewer.PageCount <> 0) Then picViewer.ZoomOUT()
    End Sub


    ''' <summary>
    ''' Decides the rectangle used for saving or previewing. A drawn selection wins and is read into
    ''' the rectangle fields. Otherwise, right after a crop, the stored crop fields are used once,
    ''' because mbCropped is cleared here. With neither, it returns False and callers leave their
    ''' clone uncropped.
    ''' </summary>
    Private Function AreaSelected() As Boolean
        If picViewer.IsRect() Then  'if screen area is selected 
            picViewer.GetRectCoordinatesOnDocument(rl, rt, rw, rh)
            Return True
        ElseIf mbCropped Then
            rl = nLeft_c
            rt = nTop_c
            rw = nWidth_c
            rh = nHeight_c
            mbCropped = False
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' The selection is read into the rectangle fields before imgCrop, so the same coordinates can
    ''' be stored in the action for replay. With no selection, a message is shown and nothing is
    ''' recorded.
    ''' </summary>
    Private Sub tsCrop_Click(sender As Object, e As EventArgs) Handles tsCrop.Click
        If (picViewer.PageCount <> 0) Then
            If picViewer.IsRect() Then  'if screen area is selected 
                picViewer.GetRectCoordinatesOnDocument(rl, rt, rw, rh)
                editCtl.imgCrop()
                SaveGraphicState()
                Dim ascan As New ScanAction
                ascan.intActionType = 1
                ascan.rectL = rl
                ascan.rectT = rt
                ascan.rectW = rw
                ascan.rectH = rh
                ascan.applyAction = True
                If (intAction >= 1 And intAction <= pActions.Count) Then
                    pActions.Add(ascan, , , intAction)
                Else
                    pActions.Add(ascan)
                End If
                intAction += 1
                ' Lets the next AreaSelected call fall back to the stored crop fields.
                mbCropped = True
            Else
                ShowMessageBox(LanguageStrings.getLangMessage("No area selected") & "!", LanguageStrings.getLangMessage("Select a crop area"), "OK", "")
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Records the current image as the newest undo state by cloning it into slot nUndoIDX. Undo is
    ''' enabled only when an earlier slot exists.
    ''' </summary>
    Private Sub SaveGraphicState()
        ' A new state always ends the redo path.
        tsRedo.Enabled = False
        nUndoIDX += 1

        ' History is full: slot 0 is released and the rest shift down one. After ten saves, an
        ' eleventh keeps nUndoIDX at 9 and writes into slot 9.
        If nUndoIDX > (UNDO_LEVEL - 1) Then
            oGdPictureImaging.ReleaseGdPictureImage(arImagesUndo(0))
            For i As Integer = 0 To UNDO_LEVEL - 2
                arImagesUndo(i) = arImagesUndo(i + 1)
                nUndoIDX = UNDO_LEVEL - 1
            Next
        Else
            ' Snapshots from the new index onward belonged to the redo path and are released.
            ' Undoing from 4 to 2 and then editing releases slots 3 and 4 before slot 3 is
            ' written.
            For i As Integer = nUndoIDX To UNDO_LEVEL - 1
                If arImagesUndo(i) <> 0 Then
                    oGdPictureImaging.ReleaseGdPictureImage(arImagesUndo(i))
                    arImagesUndo(i) = 0
                End If
            Next
        End If

        arImagesUndo(nUndoIDX) = oGdPictureImaging.CreateClonedGdPictureImage(editCtl.ctl_CurrentImage)

        If nUndoIDX <= 0 Then
            tsUndo.Enabled = False
        Else
            tsUndo.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Steps back one slot and shows that snapshot directly, without cloning it. Undo stays enabled
    ''' only while the slot below is filled.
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
        Else
            If arImagesUndo(nUndoIDX - 1) = 0 Then
                tsUndo.Enabled = False
            Else
                tsUndo.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves forward only into a filled slot. It stops at slot 9, or at the first empty slot, which
    ''' marks the end of the redo path.
    ''' </summary>
    Private Sub Redo()
        If nUndoIDX >= (UNDO_LEVEL - 1) Then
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
        If nUndoIDX = (UNDO_LEVEL - 1) Then
            tsRedo.Enabled = False
        Else
            If arImagesUndo(nUndoIDX + 1) = 0 Then
                tsRedo.Enabled = False
            Else
                tsRedo.Enabled = True
            End If
        End If

    End Sub

    Private Sub tsUndo_Click(sender As Object, e As EventArgs) Handles tsUndo.Click
        Undo()

    End Sub

    Private Sub tsRedo_Click(sender As Object, e As EventArgs) Handles tsRedo.Click
        Redo()
    End Sub

    ''' <summary>
    ''' Saves the current page with the global gAddImage flag cleared; btnAddPage_Click sets the
    ''' flag instead.
    ''' </summary>
    Private Sub tsUpdatePage_Click(sender As Object, e As EventArgs)
        gAddImage = False
        saveImage()

    End Sub

    ''' <summary>
    ''' Saves a clone of the current image as a PNG in picFolder, cropped when AreaSelected returns
    ''' True. The name is added to pimages and a label to lbImages; the edit image itself is not
    ''' changed. lngID is declared outside the try blocks so the clone is released even when saving
    ''' fails.
    ''' </summary>
    Private Sub saveImage()
        Dim lngID As Integer = 0
        Try
            Try
                If (picViewer.PageCount = 0) Then Exit Sub

                mbSel = AreaSelected()
                lngID = oGdPictureImaging.CreateClonedGdPictureImage(editCtl.ctl_CurrentImage)
                If mbSel Then
                    oGdPictureImaging.Crop(lngID, rl, rt, rw, rh)
                End If
                ' The name is stamped to the millisecond. "HH" is the 24-hour clock.
                editImagePath = "PM5_scan_" & Format(Now, "yyMMdd_HH_mm_ss_fff") & ".png"
                oGdPictureImaging.SaveAsPNG(lngID, picFolder & "\" & editImagePath)
                pimages.Add(editImagePath)
                ' The label number includes intStartPageNo. With intStartPageNo 3, the first saved
                ' page is listed as Page 4.
                lbImages.Items.Add(LanguageStrings.getLangMessage("Page ") & (pimages.Count + intStartPageNo).ToString)
                btnRedoScan.Enabled = True

            Catch ex As Exception

            End Try

        Catch ex As Exception

        End Try

        If lngID <> 0 Then
            Try
                oGdPictureImaging.ReleaseGdPictureImage(lngID)
            Catch ex As Exception

            End Try
        End If
    End Sub
    Private Sub btnAddPage_Click(sender As Object, e As EventArgs) Handles btnAddPage.Click
        gAddImage = True
        saveImage()
    End Sub

    ''' <summary>
    ''' Deletes every PNG saved in this session before closing with Cancel. A file that is missing
    ''' or cannot be deleted is skipped.
    ''' </summary>
    Private Sub tsCancel_Click(sender As Object, e As EventArgs) Handles tsCancel.Click
        CloseImage()
        If (pimages.Count > 0) Then
            For Each fname As String In pimages
                Try
                    If My.Computer.FileSystem.FileExists(picFolder & "\" & fname) Then
                        My.Computer.FileSystem.DeleteFile(picFolder & "\" & fname)
                    End If

                Catch ex As Exception

                End Try
            Next
        End If
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills tsTwain for the current mode and enables Scan only when a device ends up selected.
    ''' </summary>
    Private Sub CheckDevices()

        If Not mbAddedTwain And mbTwain Then DisplayTwainDevices()
        If Not (mbTwain) Then DisplayWIADevices()
        If (tsTwain.SelectedIndex >= 0) Then btnScan.Enabled = True Else btnScan.Enabled = False
    End Sub
    ''' <summary>
    ''' Switching to TWAIN refills the shared combo and restores the index remembered for TWAIN if
    ''' it still exists.
    ''' </summary>
    Private Sub btnTwain_Click(sender As Object, e As EventArgs) Handles btnTwain.Click
        If Not (mbTwain) Then
            mbTwain = True
            changerbs()
            DisplayTwainDevices()
            If (tsTwain.Items.Count > curTwainIndex) Then tsTwain.SelectedIndex = curTwainIndex
            btnScan.Enabled = (tsTwain.SelectedIndex >= 0)
        End If

    End Sub

    ''' <summary>
    ''' Switching to WIA works the same way, using the index remembered for WIA.
    ''' </summary>
    Private Sub btnWIA_Click(sender As Object, e As EventArgs) Handles btnWIA.Click
        If (mbTwain) Then
            mbTwain = False
            changerbs()
            DisplayWIADevices()
            If (tsTwain.Items.Count > curWIAIndex) Then tsTwain.SelectedIndex = curWIAIndex
            btnScan.Enabled = (tsTwain.SelectedIndex >= 0)
        End If

    End Sub
    ''' <summary>
    ''' The two buttons act as radio buttons by swapping checked and unchecked images.
    ''' </summary>
    Private Sub changerbs()
        If (mbTwain) Then
            btnTwain.Image = My.Resources.rbchecked
            btnWIA.Image = My.Resources.rbunchecked
        Else
            btnTwain.Image = My.Resources.rbunchecked
            btnWIA.Image = My.Resources.rbchecked
        End If
    End Sub

    ''' <summary>
    ''' Enumerates TWAIN sources by 1-based number into the combo. An exception while counting
    ''' leaves an empty list, and a name that throws is skipped, which moves the later names up. The
    ''' remembered index is restored if it fits; otherwise it is set to 0.
    ''' </summary>
    Private Sub DisplayTwainDevices()
        If (mbAddedTwain) Then Exit Sub
        Dim sName As String = ""
        Dim nCount As Integer = 0

        tsTwain.Items.Clear()

        Try
            nCount = oGdPictureImaging.TwainGetSourceCount(IntPtr.Zero)
        Catch ex As Exception

        End Try

        If nCount > 0 Then
            For i = 1 To nCount
                Try
                    sName = oGdPictureImaging.TwainGetSourceName(IntPtr.Zero, i)
                    tsTwain.Items.Add(sName)
                Catch ex As Exception
                End Try
            Next
        End If
        mbAddedTwain = True
        If (tsTwain.Items.Count > 0) Then
            If (curTwainIndex < tsTwain.Items.Count) Then
                tsTwain.SelectedIndex = curTwainIndex
            Else
                tsTwain.SelectedIndex = 0
                curTwainIndex = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clears mbAddedTwain because the combo no longer holds the TWAIN list. Each entry shows name
    ''' and type. WIA source number i lands at combo index i - 1, which OpenSelectedSource relies
    ''' on. An error is shown in a message box and the entries added so far are kept.
    ''' </summary>
    Private Sub DisplayWIADevices()

        Dim nCount As Integer

        mbAddedTwain = False

        tsTwain.Items.Clear()
        Try
            nCount = oGdPictureImaging.WiaGetSourceCount()

            For i = 1 To nCount
                tsTwain.Items.Add(oGdPictureImaging.WiaGetSourceName(i) & " - " & oGdPictureImaging.WiaGetSourceType(i).ToString())
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        If (tsTwain.Items.Count > 0) Then
            If (curWIAIndex < tsTwain.Items.Count) Then
                tsTwain.SelectedIndex = curWIAIndex

            Else
                tsTwain.SelectedIndex = 0
                curWIAIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the device chosen in tsTwain. TWAIN sources are opened by the name shown, WIA sources
    ''' by the ID for combo index + 1. The chosen index is remembered for the current mode before
    ''' opening. Every failure path resets the cursor, shows a message and returns False through the
    ''' function name.
    ''' </summary>
    Private Function OpenSelectedSource() As Boolean


        OpenSelectedSource = False

        If (tsTwain.Items.Count > 0) Then
            Dim selectedindex = tsTwain.SelectedIndex
            Try
                If selectedindex >= 0 Then
                    Try
                        If (mbTwain) Then
                            curTwainIndex = selectedindex
                            OpenSelectedSource = oGdPictureImaging.TwainOpenSource(Me.Handle, CStr(tsTwain.Items(selectedindex)))
                            If OpenSelectedSource = False Then
                                Cursor = Cursors.Default
                                ShowMessageBox(LanguageStrings.langMusicEditor("Can't open device"), LanguageStrings.getLangString("Error"), "OK", "")
                            End If

                        Else
                            curWIAIndex = selectedindex
                            OpenSelectedSource = oGdPictureImaging.WiaOpenSource(oGdPictureImaging.WiaGetSourceID(selectedindex + 1))
                            If OpenSelectedSource = False Then
                                Cursor = Cursors.Default
                                ShowMessageBox(LanguageStrings.langMusicEditor("Can't open selected device"), LanguageStrings.getLangString("Error"), "OK", "")
                            End If
                        End If
                    Catch ex As Exception
                        Cursor = Cursors.Default
                        ShowMessageBox(ex.Message, LanguageStrings.getLangString("Error"), "OK", "")
                        OpenSelectedSource = False
                    End Try
                Else
                    Cursor = Cursors.Default
                    ShowMessageBox(LanguageStrings.langMusicEditor("Please, select a device first!"), "Error", "OK", "")
                    OpenSelectedSource = False
                End If
            Catch ex As Exception
                Cursor = Cursors.Default
                ShowMessageBox(LanguageStrings.langMusicEditor("Can't open selected device"), LanguageStrings.getLangString("Error"), "OK", "")
                OpenSelectedSource = False
            End Try
        Else
            Cursor = Cursors.Default
            ShowMessageBox(LanguageStrings.langMusicEditor("No Device available!"), "Error", "OK", "")
            OpenSelectedSource = False
        End If
    End Function

    ''' <summary>
    ''' Acquires one TWAIN page into ImageID: resolution from the DPI combo when numeric, otherwise
    ''' 200, and 8-bit grey. It returns True whenever no exception occurs, even when acquisition
    ''' yields 0, which is why getScanImage also tests ImageID. The source is closed on both paths.
    ''' </summary>
    Private Function ScanImage() As Boolean
        Cursor = Cursors.WaitCursor
        If Not OpenSelectedSource() Then
            Cursor = Cursors.Default
            ScanImage = False
            Exit Function
        End If

        Try

            'Scan without the device's own dialog
            oGdPictureImaging.TwainSetHideUI(True)

            'Show progress indicators on screen 
            oGdPictureImaging.TwainSetIndicators(True)

            'set up image resolution 
            If (IsNumeric(tsDPI.Text)) Then
                oGdPictureImaging.TwainSetResolution(CInt(tsDPI.Text))
            Else
                oGdPictureImaging.TwainSetResolution(200)
            End If

            ' Select 8 bpp grey, the grayscale the WIA scan asks for too
            oGdPictureImaging.TwainSetPixelType(TwainPixelType.TWPT_GRAY)
            oGdPictureImaging.TwainSetBitDepth(8)

            'Acquiring image from scanner
            'Me.Handle defines the Form that owns the Twain acquisition dialog.
            Cursor = Cursors.WaitCursor

            ImageID = oGdPictureImaging.TwainAcquireToGdPictureImage(Me.Handle)
            Cursor = Cursors.Default

            'Closing the selected Twain Source
            Try
                oGdPictureImaging.TwainCloseSource()
            Catch ex As Exception

            End Try


            'Unload selected Twain Source manager (this operation is optional and can be performed at any time)
            oGdPictureImaging.TwainUnloadSourceManager(Me.Handle)

            oGdPictureImaging.TwainLogStop()

            Return True

        Catch ex As Exception
            Cursor = Cursors.Default
            gMsgResult = ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
            Try
                oGdPictureImaging.TwainCloseSource()
            Catch
            End Try
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Clears the recorded actions first, so the adjustimage call inside getScanImage has nothing
    ''' to replay.
    ''' </summary>
    Private Sub btnScan_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles btnScan.Click

        Try
            resetAllEffects()
            getScanImage()
            intAction = 0
        Catch ex As Exception
            ShowMessageBox(ex.Message, LanguageStrings.getLangString("Error"), "OK", "")
        End Try

    End Sub
    ''' <summary>
    ''' WIA version of ScanImage: grayscale intent, the same DPI rule for both axes, and the feeder
    ''' turned off. An acquisition exception is swallowed, leaving ImageID at the 0 that ClearImages
    ''' set, while the function still returns True.
    ''' </summary>
    Private Function ScanWIAImage() As Boolean
        Cursor = Cursors.WaitCursor
        Application.DoEvents()
        If Not OpenSelectedSource() Then
            Cursor = Cursors.Default
            Return False
        End If

        Try
            oGdPictureImaging.WiaSetImageIntent(WiaImageIntent.wiaIntentImageTypeGrayscale)


            If (IsNumeric(tsDPI.Text)) Then
                oGdPictureImaging.WiaSetHorizontalResolution(CInt(tsDPI.Text))
                oGdPictureImaging.WiaSetVerticalResolution(CInt(tsDPI.Text))
            Else
                oGdPictureImaging.WiaSetHorizontalResolution(200)
                oGdPictureImaging.WiaSetVerticalResolution(200)
            End If



            oGdPictureImaging.WiaSelectFeeder(False)


            'acquiring image from device
            Try

                ImageID = oGdPictureImaging.WiaAcquireToGdPictureImage()

            Catch ex As Exception

            End Try
            Cursor = Cursors.Default
            'Closing
            Try
                oGdPictureImaging.WiaCloseSource()
            Catch ex As Exception

            End Try

            Return True
        Catch ex As Exception
            Cursor = Cursors.Default
            gMsgResult = ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")

            ImageID = 0
            Try
                oGdPictureImaging.WiaCloseSource()
            Catch
            End Try
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Order matters here. Old images are released and editing is disabled before acquiring. A good
    ''' scan is then displayed, saved as undo slot 0, editing is enabled, and pActions is replayed.
    ''' </summary>
    Private Sub getScanImage()

        Try
            Dim bRes As Boolean = False
            ClearImages()
            enablePageEdit(False)
            btnAddPage.Enabled = False
            btnRedoScan.Enabled = False

            Cursor.Current = Cursors.WaitCursor

            If mbTwain Then
                bRes = ScanImage()
            Else
                bRes = ScanWIAImage()
            End If

            If (ImageID <> 0) And bRes Then
                picViewer.ZoomMode = ViewerZoomMode.ZoomModeFitToViewer
                editCtl.displayfromExternalImage(ImageID)
                Application.DoEvents()
                SaveGraphicState()
                enablePageEdit(True)
                adjustimage()
                btnAddPage.Enabled = True


            Else
                ' After a failed scan only the save strip is enabled again, so pages saved earlier
                ' can still be passed on.
                toolstripSave.Enabled = True
            End If
        Catch ex As Exception
            ShowMessageBox(ex.Message, LanguageStrings.getLangString("Error"), "OK", "")
        End Try

        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Turns the edit, adjust and save toolstrips on or off together.
    ''' </summary>
    Private Sub enablePageEdit(ByVal bVal As Boolean)
        toolstripEdit.Enabled = bVal
        toolStripAdjust.Enabled = bVal
        toolstripSave.Enabled = bVal
    End Sub
    ''' <summary>
    ''' Opens the selected source, then shows its setup dialog modally on the form's thread.
    ''' </summary>
    Private Sub btnSourceSetup_Click(eventSender As System.Object, eventArgs As System.EventArgs)
        If OpenSelectedSource() Then

            'Define that we use a Dialog UI
            oGdPictureImaging.TwainSetModalUI(True)

            'This dialog box lets the user select alternative scanner settings. 
            'It is MODAL and MUST be called from the GUI thread 
            oGdPictureImaging.TwainShowSetupDialogSource(Me.Handle)

        End If

    End Sub

    Private Sub tsbPreview_Click(sender As Object, e As EventArgs) Handles tsbPreview.Click
        PreviewFS()
    End Sub

    ''' <summary>
    ''' Shows a modal preview of a clone of the current image, cropped like a save would be. Calling
    ''' AreaSelected here uses up the one-time crop fallback, the same as saveImage. The clone is
    ''' released and the dialog disposed after it closes or after an error.
    ''' </summary>
    Private Sub PreviewFS()
        Dim iID As Integer
        Dim dlg As New Preview

        Try
            mbSel = AreaSelected()

            If Not IsNothing(picViewer.CurrentPage) Then
                With dlg
                    .pViewer = New imagectl(0, Me.Height, .PnlDisplay.Panel1, 1)

                    .pViewer.intExtraWidth = 0
                    With .pViewer.mypb
                        .Dock = DockStyle.Fill
                        .DocumentAlignment = ViewerDocumentAlignment.dalign_Center
                        .MouseMode = ViewerMouseMode.mode_none
                        .BackColor = CurrentUser.controlBackColour
                    End With

                    .PnlDisplay.Panel2Collapsed = True
                    .bScanner = True
                    iID = oGdPictureImaging.CreateClonedGdPictureImage(editCtl.ctl_CurrentImage)
                    If mbSel Then
                        oGdPictureImaging.Crop(iID, rl, rt, rw, rh)
                    End If
                    If iID <> 0 Then
                        .pViewer.UseMusicColour = True
                        .pViewer.ctl_CurrentImage = iID
                        .Owner = Me
                        .ShowDialog()
                    End If
                End With

            End If
        Catch ex As Exception

            gMsgResult = ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try

        ' The preview viewer was given this ID, so it is released only after the dialog has
        ' closed.
        If iID <> 0 Then
            Try
                oGdPictureImaging.ReleaseGdPictureImage(iID)
            Catch

            End Try

        End If
        dlg.Dispose()
    End Sub

    ''' <summary>
    ''' Passes the saved file names to the music panel of a parent named SongEditor: addPDFPages
    ''' when the panel has been created, addNewPDFpages otherwise. With any other parent, nothing is
    ''' passed but the form still closes. Nothing happens when no page is listed.
    ''' </summary>
    Private Sub tsbSave_Click(sender As Object, e As EventArgs) Handles tsbSave.Click

        If (lbImages.Items.Count > 0) Then

            Try
                If Not activeParent Is Nothing Then
                    If activeParent.Name = "SongEditor" Then
                        With CType(activeParent, SongEditor).pnlMusic
                            If .Created Then
                                .addPDFPages(pimages)
                            Else
                                .addNewPDFpages(pimages)

                            End If
                        End With
                    End If
                End If
                Try
                    Me.Close()
                Catch

                End Try
            Catch ex As Exception
                gMsgResult = ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Rescans without resetting pActions, so adjustimage repeats the recorded rotate, crop, adjust
    ''' and deskew steps on the new image. The result is then saved straight away as another page.
    ''' </summary>
    Private Sub btnRedoScan_Click(sender As Object, e As EventArgs) Handles btnRedoScan.Click
        Try
            getScanImage()
            If ImageID <> 0 Then
                saveImage()
                btnRedoScan.Enabled = True
            End If
        Catch ex As Exception
            ShowMessageBox(ex.Message, LanguageStrings.getLangString("Error"), "OK", "")
        End Try
    End Sub

    ''' <summary>
    ''' Outside loading, a DPI change clears the recorded actions and disables Redo Scan, so a
    ''' rescan at the new resolution does not replay edits recorded at the old one.
    ''' </summary>
    Private Sub tsDPI_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tsDPI.SelectedIndexChanged
        If Not mbfirst Then
            resetAllEffects()
            btnRedoScan.Enabled = False
        End If
    End Sub
End Class
