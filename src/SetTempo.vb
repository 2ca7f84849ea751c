''' <summary>
''' Finds a song's tempo by tapping: each click of Tap (or press of the space bar) is a beat, and the
''' beats per minute come from the time between the taps. OK stores the tempo in gdefTempo, which
''' editDetails then reads.
''' </summary>
Public Class SetTempo

    Private tapTimer As New Stopwatch
    Private tapGaps As New List(Of Double)
    ' A pause longer than this starts a new count.
    Private Const MaxGapMs As Double = 2000
    ' The tempo is the average over this many of the last gaps.
    Private Const GapsKept As Integer = 8

    Private Sub SetTempo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        btnCancel.Text = getLangString("Cancel")
        Dim t As Integer = gdefTempo
        If t < nudTempo.Minimum Or t > nudTempo.Maximum Then t = 120
        nudTempo.Value = t
        tapGaps.Clear()
        tapTimer.Reset()
        btnTap.Focus()
    End Sub

    Private Sub btnTap_Click(sender As Object, e As EventArgs) Handles btnTap.Click
        Tap()
    End Sub

    ''' <summary>
    ''' Records one beat. Taps half a second apart give 120 beats per minute.
    ''' </summary>
    Public Sub Tap()
        If tapTimer.IsRunning Then
            Dim gap As Double = tapTimer.Elapsed.TotalMilliseconds
            If gap > MaxGapMs Then
                tapGaps.Clear()
            Else
                tapGaps.Add(gap)
                If tapGaps.Count > GapsKept Then tapGaps.RemoveAt(0)
            End If
        End If
        tapTimer.Restart()
        If tapGaps.Count > 0 Then
            Dim bpm As Integer = CInt(Math.Round(60000 / tapGaps.Average()))
            bpm = Math.Max(CInt(nudTempo.Minimum), Math.Min(CInt(nudTempo.Maximum), bpm))
            nudTempo.Value = bpm
        End If
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        gdefTempo = CInt(nudTempo.Value)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
