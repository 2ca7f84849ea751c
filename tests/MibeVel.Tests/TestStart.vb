Imports MibeVel

''' <summary>
''' What the program's start-up sets before a job runs, done through its own classes.
''' </summary>
Public Module TestStart
    ''' <summary>
    ''' The user and the chord suffixes, as start-up and the home form set them.
    ''' </summary>
    Public Sub Chords()
        If CurrentUser Is Nothing Then CurrentUser = New UserDetails
        frmHome.setSubChords()
    End Sub
End Module
