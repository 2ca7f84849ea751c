''' <summary>
''' Exports the songs, pictures and annotations that belong to one playlist through a shared xmlIO
''' object, and shows a progress bar and a status image for each stage. The caller must set
''' backupXML and PLID before the form loads. Loading starts Timer1, whose tick handler is a state
''' machine keyed on intTime. Each stage sets intTime to the next state when it finishes. The final
''' state deletes backupXML.backupFolder, reports success or backupXML.curError, and closes the
''' form.
''' </summary>
Public Class ExportPLsongs

    Dim mbProcessing As Boolean
    Public backupXML As xmlIO
    ''' <summary>
    ''' Holds the tick handler's current state and doubles as the progress target. 0 starts the run,
    ''' 40 and 110 trigger stages, and 91 waits. Any other value lets the bar step up toward it.
    ''' </summary>
    Dim intTime As Integer
    Public PLID As Integer

    Private Sub Export_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Export Playlist Songs"
        Timer1.Enabled = True
    End Sub

    Private Sub BackupPics()
        Dim xml As xmlIO
        xml = backupXML
        ' Both exports pick songs by this playlist's SongIDs, so PLID must already be set, and
        ' both report progress through tspb.
        xml.ExportSelPics(Me.tspb, "select SongID from PlaylistDetails where PLID = " & PLID)
        xml.ExportSelAnnots(Me.tspb, "select SongID from PlaylistDetails where PLID = " & PLID)
        If Me.backupXML.SaveValid = False Then
            Call SetCancelImage(pbImage)
        Else
            Call SetOKImage(pbImage)
        End If
        ' Setting 110 sends the next tick to the completion state whatever SaveValid is; that
        ' state reads SaveValid to choose its message.
        intTime = 110
    End Sub
    Private Sub backupSongs()
        Try
            ' Any exception here is swallowed, so a failure can only be detected through SaveValid
            ' afterwards.
            backupXML.ExportSongs("where SongID in(select SongID from PlaylistDetails where PLID = " & PLID & ")")
        Catch
        End Try
        If Me.backupXML.SaveValid = False Then
            Call SetCancelImage(pbSongs)
        Else
            Call SetOKImage(pbSongs)
        End If
        ' With 40, the next tick starts the pictures stage.
        intTime = 40
    End Sub
    Private Sub SetCancelImage(ByVal pb As PictureBox)

        pb.Image = My.Resources.cancel

    End Sub
    Private Sub SetOKImage(ByVal pb As PictureBox)

        pb.Image = My.Resources.accept

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        'This function runs in several timer ticks rather than
        'in a single pass.
        'The time needed to do each of the functions in turn
        'is unpredictable
        Try
            Dim peekMsg As RefreshFunction.MSG
            Select Case intTime
                Case Is = 0
                    'this is the first function each time the form is loaded
                    'It backs up the songs
                    intTime = 41
                    ' intTime was already set to 41. If SaveValid is false and backupSongs is
                    ' skipped, later ticks fall into Case Else and step the bar toward 41.
                    ' Otherwise backupSongs overwrites intTime with 40.
                    tspb.Value = 10
                    SetOKImage(pbFolder)
                    Me.Refresh()
                    tspb.Refresh()
                    ' Calls PeekMessage without removing any message, right after the forced
                    ' repaints and before the blocking song export.
                    RefreshFunction.PeekMessage(peekMsg, IntPtr.Zero, 0, 0, 0)

                    If Me.backupXML.SaveValid = True Then
                        backupSongs()
                    End If
                Case Is = 40
                    'this is the next function. It backs up the pictures
                    If (Me.backupXML.SaveValid = True) Then
                        intTime = 91
                        tspb.Value = 50
                        BackupPics()
                    Else
                        intTime = 110
                    End If
                Case Is = 110
                    'Complete
                    tspb.Value = tspb.Maximum
                    Me.Refresh()
                    tspb.Refresh()
                    Timer1.Enabled = False
                    ' The temporary backup folder is removed whether the export succeeded or
                    ' failed.
                    If My.Computer.FileSystem.DirectoryExists(backupXML.backupFolder) Then
                        My.Computer.FileSystem.DeleteDirectory(backupXML.backupFolder, FileIO.DeleteDirectoryOption.DeleteAllContents)
                    End If
                    If (Me.backupXML.SaveValid = True) Then
                        ShowMessageBox("Export successful", "Export Successful", "OK", "")
                        Me.Close()
                    Else
                        ShowMessageBox("Export failed - " & backupXML.curError, "Export failed", "OK", "")
                        Me.Close()
                    End If
                Case Is = 91
                    'ignore this message - it's a waiting function
                Case Else
                    ' For example, with intTime at 41 and the bar at 10, each tick adds one Step
                    ' until the value is no longer below 41.
                    If tspb.Value < intTime Then
                        tspb.PerformStep()
                        tspb.Refresh()
                        RefreshFunction.PeekMessage(peekMsg, IntPtr.Zero, 0, 0, 0)
                    End If
            End Select
        Catch ex As Exception
            ' Stopping the timer first keeps later ticks from running this handler again while the
            ' message box is open.
            Timer1.Enabled = False
            ShowMessageBox("Export Failed - " & ex.Message, "Export Failed", "OK", "")
            Me.Close()
        End Try
    End Sub

End Class
