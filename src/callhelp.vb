''' <summary>
''' Shows help as modal dialogs, either fixed translated text with a support-centre link or content
''' supplied by the caller; the Using blocks dispose each dialog once it closes.
''' </summary>
Module callhelp
    Sub generalhelp()
        Dim strmsg As String = getLangWebMsg("We have a series of video tutorials online plus help on many topics")
        Dim strlink As String = getLangWebMsg("Visit our support centre")

        Using frmHelp As New QuickHelp(strmsg, "", strlink, "https://support.example/hc/en-gb/sections/115000187105-VeldaRa-Accessible-Format-AF-", False)
            frmHelp.ShowDialog()
        End Using
    End Sub

    Sub specialhelp(strtext As String, strrtf As String, strlinktext As String, strlinkurl As String, bVal As Boolean)
        ' Any exception from building or showing the dialog is discarded, so the caller carries on
        ' without the help being shown.
        Try
            Using frmHelp As New QuickHelp(strtext, strrtf, strlinktext, strlinkurl, bVal)
                frmHelp.ShowDialog()
            End Using
        Catch ex As Exception
        End Try
    End Sub

End Module
