Imports VistaDB
Imports VistaDB.Provider

''' <summary>
''' Creates a new author from the author chooser (NewAuthor's New author button). The author is
''' added through the AddAuthor procedure, which finds or creates it, and the open chooser's list
''' is refilled with the new author selected, ready to be picked.
''' </summary>
Public Class AddAuthor

    ''' <summary>The ID of the author added, 0 until Save succeeds.</summary>
    Public NewAuthorID As Integer = 0

    Private Sub AddAuthor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = getLangString("Add author")
        btnCancel.Text = getLangString("Cancel")
        tbForename.Focus()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Only the last name is required, as in ManageAuthors.
        If Trim(tbSurname.Text) = "" Then
            ShowMessageBox("You must enter the author's last name", "Enter last name", "OK", "")
            tbSurname.Focus()
            Exit Sub
        End If
        Try
            Using vistaConn As New VistaDBConnection(dbConnections.curConString)
                vistaConn.Open()
                Dim cmdMain As New VistaDBCommand("AddAuthor", vistaConn)
                cmdMain.CommandType = CommandType.StoredProcedure
                With cmdMain
                    .Parameters.Add("@Surname", VistaDBType.NVarChar)
                    .Parameters.Add("@Forename", VistaDBType.NVarChar)
                    .Parameters.Add("@Identity", VistaDBType.Int)
                    .Parameters("@Identity").Direction = ParameterDirection.Output
                    .Parameters("@Surname").Value = Trim(tbSurname.Text)
                    .Parameters("@Forename").Value = Trim(tbForename.Text)
                    .ExecuteNonQuery()
                    NewAuthorID = CInt(.Parameters("@Identity").Value)
                End With
                vistaConn.Close()
            End Using
        Catch ex As Exception
            ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
            Exit Sub
        End Try
        showInChooser()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ' Refills the list of an open author chooser and selects the new author in it.
    Private Sub showInChooser()
        For Each f As Form In Application.OpenForms
            If TypeOf f Is NewAuthor Then
                Dim chooser As NewAuthor = DirectCast(f, NewAuthor)
                Using cn = New VistaDBConnection(dbConnections.curConString)
                    chooser.AllAuthorsTableAdapter.Connection = cn
                    chooser.AllAuthorsTableAdapter.Fill(chooser.RptDataSet.allAuthors)
                    cn.Close()
                End Using
                chooser.lbAuthors.SelectedValue = NewAuthorID
                Exit For
            End If
        Next
    End Sub
End Class
