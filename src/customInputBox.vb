''' <summary>
''' The program's own input box, over frmInputBox: used for the names of titles, playlists,
''' libraries and categories.
''' </summary>
Module customInputBox

    ''' <summary>
    ''' Asks for one line of text. Returns the text typed, trimmed, or "" when the box is cancelled.
    ''' With bTranslate the prompt and title are English phrases, shown in the user's language where
    ''' the language lists have them.
    ''' </summary>
    Public Function MyInputBox(ByVal prompt As String, ByVal title As String, ByVal defaultText As String, ByVal bTranslate As Boolean) As String
        Using frm As New frmInputBox
            If bTranslate AndAlso CurrentUser IsNot Nothing Then
                prompt = translatePhrase(prompt)
                title = translatePhrase(title)
                frm.cmdCnclBtn.Text = getLangString("Cancel")
            End If
            frm.lblDsc.Text = prompt
            frm.Text = title
            frm.inptxtbox.Text = defaultText
            frm.inptxtbox.SelectAll()
            If frm.ShowDialog() = DialogResult.OK Then
                Return Trim(frm.inptxtbox.Text)
            End If
            Return ""
        End Using
    End Function

    ' The phrases the callers pass are spread over several language lists; the first list that
    ' knows the phrase gives its wording.
    Private Function translatePhrase(ByVal strText As String) As String
        For Each lookup As Func(Of String, String) In New Func(Of String, String)() {
                AddressOf getLangString, AddressOf getLangTitleMsg, AddressOf getLangLibMsg, AddressOf getLangPLMsg}
            Dim s As String = lookup(strText)
            If Not String.IsNullOrEmpty(s) AndAlso s <> strText Then Return s
        Next
        Return strText
    End Function

End Module
