''' <summary>
''' Lets the user pick an existing author from a database list, with type-ahead in a text box, and
''' stores the pick in the shared curAuthor. Load fills the allAuthors table that backs the list.
''' The text box and list box update each other, and mbChangeSel stops one handler's write from
''' re-triggering the other. Double-click or btnOK stores the author, tells an EditAuthors parent,
''' and closes with OK. OK_Button does the same but leaves the dialog open.
''' </summary>
Public Class NewAuthor
    ''' <summary>
    ''' True while one control is being updated by the other. It is also set by Enter or Backspace,
    ''' so deleting text does not trigger autocompletion.
    ''' </summary>
    Public mbChangeSel As Boolean = False
    Public myparentform As Object

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        selectAuthor(1)
    End Sub

    ''' <summary>
    ''' An intOption of 0 closes the form with OK. Any other value keeps it open for further picks.
    ''' </summary>
    Private Sub selectAuthor(intOption As Integer)
        If lbAuthors.SelectedIndex >= 0 Then
            curAuthor = New Author
            curAuthor.AuthorID = CInt(lbAuthors.SelectedValue.ToString)
            curAuthor.AuthorName = lbAuthors.Text

            ' Forename and Surname are read by list index. This assumes the list rows match the
            ' order of the allAuthors rows.
            curAuthor.Forename = RptDataSet.allAuthors.Rows(lbAuthors.SelectedIndex).Item("forename").ToString
            curAuthor.Surname = RptDataSet.allAuthors.Rows(lbAuthors.SelectedIndex).Item("surname").ToString

            ' The parent is late-bound. AddThisAuthor runs before this form closes and can read
            ' the curAuthor just set.
            If myparentform.Name = "EditAuthors" Then
                CType(myparentform, EditAuthors).AddThisAuthor()
            End If
            If intOption = 0 Then
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Else
            ShowMessageBox(getLangMessage("No selection"), getLangMessage("No selection"), "OK", "")
            tbAuthor.Focus()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub NewAuthor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        tbAuthor.Text = ""
        Using cn = New VistaDB.Provider.VistaDBConnection(dbConnections.curConString)
            ' Turning constraints off stops Fill from throwing when the loaded rows break the
            ' typed dataset's constraints.
            RptDataSet.EnforceConstraints = False
            AllAuthorsTableAdapter.Connection = cn
            AllAuthorsTableAdapter.Fill(RptDataSet.allAuthors)
            cn.Close()
        End Using

        settablelayout(TableLayoutPanel1, 1)
        tbAuthor.Focus()
    End Sub

    Private Sub tbAuthor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbAuthor.KeyPress
        ' Enter or Backspace makes the next TextChanged skip autocompletion. Any other key
        ' re-enables it.
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(8) Then
            mbChangeSel = True
        Else
            mbChangeSel = False
        End If
    End Sub

    Private Sub tbAuthor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbAuthor.TextChanged
        If Not mbChangeSel Then
            mbChangeSel = True
            If Not tbAuthor.Text = "" Then
                Dim sText As String = tbAuthor.Text
                ' Suppose the user types "Sm" and the match is "Smith, J". The box then shows
                ' "Smith, J" with "ith, J" selected from index 2, for a length of 8-2=6. The next
                ' typed character replaces the completion.
                Dim iPos As Integer = lbAuthors.FindString(sText)
                If iPos <> ListBox.NoMatches Then
                    lbAuthors.SelectedIndex = iPos
                    With tbAuthor
                        .Text = lbAuthors.Text
                        .SelectionStart = sText.Length
                        .SelectionLength = tbAuthor.Text.Length - sText.Length
                    End With
                End If
                mbChangeSel = False
            End If
        End If
    End Sub

    Private Sub lbAuthors_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbAuthors.DoubleClick
        selectAuthor(0)
    End Sub

    Private Sub lbAuthors_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbAuthors.SelectedIndexChanged
        If lbAuthors.SelectedIndex >= 0 Then
            If Not mbChangeSel Then
                mbChangeSel = True
                ' The flag keeps this write from re-running the autocomplete in TextChanged.
                tbAuthor.Text = lbAuthors.Text
                mbChangeSel = False
            End If
        End If
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        selectAuthor(0)
    End Sub

    Private Sub brnNewAuthor_Click(sender As Object, e As EventArgs) Handles brnNewAuthor.Click
        Using newauth As New AddAuthor
            newauth.ShowDialog()
        End Using
    End Sub

End Class
