Module webLinks
    ''' <summary>
    ''' Opens a web page of the program's site with the shell's default handler, as PMSoftwareLink
    ''' does; a failure is reported to the user.
    ''' </summary>
    Public Sub ElviRixLink(ByVal strurl As String)
        Try
            System.Diagnostics.Process.Start(strurl)
        Catch exc As Exception
            ShowMessageBox(getLangWebMsg("Cannot open web page. Make sure you are connected to the internet.") & vbCr & getLangMessage("Error: ") & exc.Message, getLangWebMsg("Cannot open web page"), "OK", "")
        End Try
    End Sub
End Module
