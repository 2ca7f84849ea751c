' Runs a metronome window that flashes an LED picture at the tempo passed to the constructor and,
' when the user's setting allows, plays a click with it. The first activation starts a half-beat
' timer that switches the LED on and off on each tick. It can also start an intro timer that
' closes the window after the given number of seconds. Escape, the stop button or the intro timer
' close the window, and the closing handler turns the timers off.
Option Explicit On
Option Strict On

Imports Syncfusion.Windows.Forms.Tools
Imports System.Threading
Imports System.IO


Public Class Tempo

    Private start As Double
    Private finish As Double
    Private timerThread As System.Threading.Thread

    Private Timer1 As System.Timers.Timer
    Private intTempo As Integer
    Private intIntro As Integer
    ''' <summary>
    ''' True while the LED shows its lit image; each half-beat tick flips it, so one on/off cycle
    ''' spans one beat.
    ''' </summary>
    Private mbOn As Boolean = False
    ''' <summary>
    ''' Makes the first tick after starting do nothing, so the first flash or click comes one
    ''' interval later; TimerElapsed reads and clears the same flag.
    ''' </summary>
    Private mbfirst As Boolean = True
    Private mbfirst2 As Boolean = False
    Private mbActivated As Boolean = False

    ''' <summary>
    ''' Click sound stream, rewound after each play so the next play starts from its beginning.
    ''' </summary>
    Private SF As System.IO.UnmanagedMemoryStream = My.Resources.CLICK
    Private AD As New Microsoft.VisualBasic.Devices.Audio

    Private Cancel As Boolean
    ''' <summary>
    ''' Activated fires every time the form regains focus; the flag lets startTimer run only once.
    ''' </summary>
    Private Sub Tempo_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If mbActivated = False Then
            mbActivated = True
            Call startTimer()
        End If
    End Sub

    ''' <summary>
    ''' Turning the timers off first means no further tick fires once the form is closing.
    ''' </summary>
    Private Sub Tempo_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Timer1 IsNot Nothing Then
            Timer1.Enabled = False
            Timer1.Dispose()
        End If
        Timer2.Enabled = False
        Timer3.Enabled = False
    End Sub
    Private Sub Tempo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub Tempo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' With no intro set, the user must stop by hand, so the stop button shows; otherwise the
        ' label shows the intro length.
        If CurrentUser.Introsecs = 0 Then
            btnStop.Visible = True
            lblindicator.Visible = False
        Else
            btnStop.Visible = False
            lblindicator.Visible = True
            lblindicator.Text = "(" & intIntro.ToString & " seconds)"
        End If
        lblTempo.Text = intTempo.ToString & vbCrLf & "BPM"
        settablelayout(TableLayoutPanel1, 1)
    End Sub
    Public Sub New(ByVal int As Integer, ByVal intSecs As Integer)

        ' This call is required by the designer.
        InitializeComponent()
        intTempo = int
        intIntro = intSecs
        mbActivated = False

    End Sub

    Private Sub TimerElapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        If mbfirst = False Then
            Try
                AD.Play(SF, Microsoft.VisualBasic.AudioPlayMode.Background)
                SF.Position = 0
            Catch ex As Exception
                gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
                checkClose()
            End Try
        Else
            mbfirst = False
        End If

    End Sub

    Public Delegate Sub CloseMe()

    ''' <summary>
    ''' Invoke runs closeForm on the thread that owns the form, so a timer thread can request the
    ''' close.
    ''' </summary>
    Private Sub checkClose()
        ' Create a new instance of the CloseMe delegate
        Dim myCloseMeDelegate As CloseMe = AddressOf Me.closeForm
        Me.Invoke(myCloseMeDelegate)
    End Sub
    Private Sub closeForm()
        Me.Close()
    End Sub

    Public Sub startTimer()
        Try
            If intIntro > 0 Then
                start = Microsoft.VisualBasic.DateAndTime.Timer
                finish = start + intIntro
                ' Here finish minus start is just intIntro, so the interval is the intro in
                ' milliseconds, e.g. 5 seconds gives 5000 ms.
                Timer2.Interval = CInt((finish - start) * 1000)
                Timer2.Enabled = True
            Else
                Timer2.Enabled = False
            End If
            mbOn = False
            pbLED.Visible = True
            ' Half a beat in milliseconds: at 120 BPM, 30000 / 120 = 250 ms, so the LED turns on
            ' every 500 ms, once per beat. A tempo of zero makes the conversion fail and lands in
            ' the Catch.
            Timer3.Interval = CInt(30000 / intTempo)
            Timer3.Enabled = True
        Catch ex As Exception
            gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
        End Try
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Timer2.Enabled = False
        Timer3.Enabled = False
        Cancel = True
        Me.Close()
    End Sub

    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        If mbfirst Then
            mbfirst = False
            Exit Sub
        Else
            If mbOn Then
                pbLED.Image = My.Resources.white_off_32
                mbOn = False
            Else
                ' Only the switch to lit can click, so there is one click per beat.
                If CurrentUser.TempoTick Then
                    AD.Play(SF, Microsoft.VisualBasic.AudioPlayMode.Background)
                    SF.Position = 0
                End If
                pbLED.Image = My.Resources.ledon
                mbOn = True
            End If
        End If
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        Me.Close()
    End Sub
End Class
