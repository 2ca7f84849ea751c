' Stand-in for AxWMPLib (the Windows Media Player ActiveX interop), a device/host that can't be had here.
Namespace AxWMPLib
    Public Class _WMPOCXEvents_KeyUpEvent
        Public nKeyCode As Short
    End Class

    ''' <summary>
    ''' A plain player device for the program's own PMmediaplayer: it loads a file by URL, plays,
    ''' pauses and stops, and keeps its state. It makes no sound.
    ''' </summary>
    Public Class AxWindowsMediaPlayer
        Inherits System.ComponentModel.Component

        Private pURL As String = ""
        Private pState As WMPLib.WMPPlayState = WMPLib.WMPPlayState.wmppsUndefined

        Public Event PlayStateChange(ByVal sender As Object, ByVal NewState As WMPLib.WMPPlayState)

        ''' <summary>
        ''' Setting a path loads that file: an existing file leaves the player Ready at the start,
        ''' anything else (an empty path or a missing file) leaves it Undefined.
        ''' </summary>
        Public Property URL As String
            Get
                Return pURL
            End Get
            Set(value As String)
                If value Is Nothing Then value = ""
                pURL = value
                If pURL <> "" AndAlso System.IO.File.Exists(pURL) Then
                    setState(WMPLib.WMPPlayState.wmppsReady)
                Else
                    setState(WMPLib.WMPPlayState.wmppsUndefined)
                End If
            End Set
        End Property

        Public ReadOnly Property playState As WMPLib.WMPPlayState
            Get
                Return pState
            End Get
        End Property

        Public Sub play()
            If pState = WMPLib.WMPPlayState.wmppsUndefined Then Exit Sub
            setState(WMPLib.WMPPlayState.wmppsPlaying)
        End Sub

        Public Sub pause()
            If pState <> WMPLib.WMPPlayState.wmppsPlaying Then Exit Sub
            setState(WMPLib.WMPPlayState.wmppsPaused)
        End Sub

        Public Sub [stop]()
            If pState = WMPLib.WMPPlayState.wmppsUndefined Then Exit Sub
            setState(WMPLib.WMPPlayState.wmppsStopped)
        End Sub

        ''' <summary>Unloads the file.</summary>
        Public Sub close()
            URL = ""
        End Sub

        Private Sub setState(ByVal NewState As WMPLib.WMPPlayState)
            If NewState <> pState Then
                pState = NewState
                RaiseEvent PlayStateChange(Me, NewState)
            End If
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then close()
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace

Namespace WMPLib
    Public Enum WMPPlayState
        wmppsUndefined = 0
        wmppsStopped = 1
        wmppsPaused = 2
        wmppsPlaying = 3
        wmppsReady = 10
    End Enum
End Namespace
