' Registers the GdPicture licence, clears and disposes viewers hosted in a container, and draws
' sample chord text once on a temporary viewer. InitialiseFontChords formats text in a print
' control, reads its chord lines and renders them with a drawing helper, then disposes both
' controls.
Imports GdPicture14

Module GdViewerEx
    Private oGdPictureImaging As New GdPictureImaging


    Sub setLicence(ByVal base As GdViewer)

        Dim oLicenseManager As New LicenseManager()
        oLicenseManager.RegisterKEY("YOUR-GDPICTURE-LICENSE-KEY")
    End Sub

    Private Sub setpLicence()
        Dim oLicenseManager As New LicenseManager()
        oLicenseManager.RegisterKEY("YOUR-GDPICTURE-LICENSE-KEY")
    End Sub

    Sub clearAllViewers(curCtl As Control)
        Dim ctl As Control
        ' Any exception ends both passes without notice, leaving the remaining viewers as they
        ' were.
        Try
            ' Only direct children are checked; viewers inside nested containers are not reached.
            For Each ctl In curCtl.Controls
                If TypeOf ctl Is GdViewer Then
                    CType(ctl, GdViewer).Clear()
                End If
            Next
            ' Runs backwards because disposing a control removes it from its parent's Controls
            ' collection, which would shift the later indices in a forward loop.
            For i = (curCtl.Controls.Count - 1) To 0 Step -1
                ctl = curCtl.Controls(i)
                If TypeOf ctl Is GdViewer Then
                    CType(ctl, GdViewer).Dispose()
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    Public Sub InitialiseFontChords()
        '-----------------------------------------------------------------------------------------
        ' Initialised display of musical chords
        '-----------------------------------------------------------------------------------------
        Dim RTBprinter As New RichTextBoxPrintCtrl
        Dim pic As New GdPicture14.GdViewer
        Dim tsong As New Song
        Call setLicence(pic)
        Try
            ' Sample text set in the user's font and style gives the RTF from which the chord
            ' lines are read.
            RTBprinter.SelectionFont = New Font(ff, 12, CurrentUser.fstyle)
            RTBprinter.SelectedText = "test"
            tsong.SongFile = RTBprinter.SelectedRtf
            getChordLines(RTBprinter, tsong)
            pic.Width = 400
            pic.Height = 400
            Dim pictureDP As New MibeVel.TextToPictureBox(pic, CurrentUser.userRTFColour.BackColour, CurrentUser.maxFsize, RTBprinter, ff, tsong.ChordLines, CurrentUser.fstyle)
            pictureDP.DrawOnPicture(1, CurrentUser.userRTFColour.Textcol, CurrentUser.userRTFColour.ChordCol)
            ' Lets pending window messages run before the viewer is cleared.
            Application.DoEvents()
            pic.Clear()
        Catch
        Finally
            ' Runs on success or failure, so neither temporary control outlives the call.
            pic.Dispose()
            RTBprinter.Dispose()
        End Try
    End Sub

End Module
