' Login dialog that sends the typed username and password, with the machine name, to the PM5 web
' service. On a valid reply it copies the user ID, name, type and email into module globals and
' closes with DialogResult OK, so the caller reads those globals after the dialog returns. On load
' the fields are prefilled from the saved username and gPassword, and the form is centred over its
' Owner.
Imports MibeVel.PM5WebService

Public Class LoginForm1

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Me.Cursor = Cursors.WaitCursor
        lblTest.Text = getLangMessage("Please wait ...")
        ' DoEvents lets the wait cursor and status label repaint before the blocking web call.
        Application.DoEvents()

        Using PM5 As New PM5userSoapClient
            Try
                ' The reply is read as an array holding the user ID at index 0, the name at 1, the
                ' type at 2 and the email at 3.
                Dim vUser() As String = WebCall(Function() PM5.getUserDetailsPro(UsernameTextBox.Text, PasswordTextBox.Text, My.Computer.Name))
                ' The username is saved before the reply is checked, so it is kept even when the
                ' login is rejected.
                CurrentUser.Saveusername(UsernameTextBox.Text)
                If vUser.Length = 0 Then
                    lblTest.Text = getLangWebMsg("Invalid Login!")
                Else
                    ' A non-numeric first element counts as a rejected login, the same as an empty
                    ' reply.
                    If Not IsNumeric(vUser(0)) Then
                        lblTest.Text = getLangWebMsg("Invalid Login!")
                    Else
                        lblTest.Text = getLangMessage("Welcome, ") & vUser(1).ToString
                        gUserID = CInt(vUser(0))
                        gUserName = vUser(1).ToString
                        gUserType = vUser(2).ToString

                        If gUserType = "Expired" Then
                            gUserType = "Registered"
                        End If

                        gUserEmail = vUser(3).ToString
                        ' Kept so the next load of this form prefills the password field.
                        gPassword = PasswordTextBox.Text

                        Me.Cursor = Cursors.Default
                        Me.DialogResult = Global.System.Windows.Forms.DialogResult.OK
                        Me.Close()
                    End If

                End If
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                ShowMessageBox(getLangWebMsg("Cannot connect, please check your internet connection"), getLangMessage("Error"), "OK", "")
            End Try
        End Using


        ' The rejected-login branches do not reset the cursor inside the Try and rely on this
        ' line.
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.DialogResult = Global.System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub LoginForm1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        settablelayout(TableLayoutPanel1, 1D)

        UsernameTextBox.Text = CurrentUser.Username
        PasswordTextBox.Text = gPassword

        If CurrentUser.Username = "" Then
            UsernameTextBox.Select()
        Else
            PasswordTextBox.Select()
        End If

        ' Owner must be set. Example: an owner of 800x600 at (100,50) and a form of 400x300 give
        ' the location (300,200). If the form is not smaller than the owner in both dimensions, it
        ' is maximized with scrolling instead.
        If Me.Width < Owner.Width And Me.Height < Owner.Height Then
            Me.Location = New Point(Owner.Left + (Owner.Width - Me.Width) \ 2, Owner.Top + (Owner.Height - Me.Height) \ 2)
        Else
            Me.WindowState = FormWindowState.Maximized
            Me.AutoScroll = True
        End If
    End Sub

    ''' <summary>
    ''' Selecting all text on focus means that typing replaces a prefilled password.
    ''' </summary>
    Private Sub PasswordTextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasswordTextBox.GotFocus
        Dim tb As TextBox = PasswordTextBox
        tb.SelectionStart = 0
        tb.SelectionLength = tb.TextLength
    End Sub


    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegister.Click
        Try
            System.Diagnostics.Process.Start("https://www.registration.example")
        Catch ex As Exception
            ShowMessageBox(ex.Message, "Cannot open web page", "OK", "")
        End Try
    End Sub
End Class
