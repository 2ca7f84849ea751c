' Stand-in for user32's PeekMessage, which is not here: a managed body in the RefreshFunction
' module that lets the program's windows handle what is waiting for them (repaints, timer ticks).
Partial Module RefreshFunction
    ''' <summary>
    ''' The waiting messages are handled here, so none is left to report: returns False.
    ''' </summary>
    Function PeekMessage(ByRef IpMsg As MSG, ByVal hwnd As IntPtr, ByVal wMsgFilterMin As Int32,
                         ByVal wMsgFilterMax As Int32, ByVal wRemoveMsg As Int32) As Boolean
        Application.DoEvents()
        Return False
    End Function
End Module
