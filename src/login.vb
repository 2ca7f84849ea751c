Imports MibeVel.PM5WebService

''' <summary>
''' Box login panel shown inside RedeemVoucher. The host attaches its own handlers to OK and
''' btnRegister; OK's handler calls click_OK and then reads IsValid.
''' </summary>
Public Class login

    Private mbValid As Boolean = False

    ''' <summary>
    ''' Fills the boxes from the remembered user name and the session password, and clears any
    ''' earlier result, so the panel can be shown again after registering.
    ''' </summary>
    Public Sub LoadSettings()
        settablelayout(TableLayoutPanel1, 1)
        Me.BackColor = CurrentUser.mainBackColour
        mbValid = False
        lblTest.Text = ""
        UsernameTextBox.Text = CurrentUser.Username
        PasswordTextBox.Text = gPassword
        If CurrentUser.Username = "" Then
            UsernameTextBox.Select()
        Else
            PasswordTextBox.Select()
        End If
    End Sub

    ''' <summary>
    ''' True once click_OK has logged in.
    ''' </summary>
    Public Function IsValid() As Boolean
        Return mbValid
    End Function

    ''' <summary>
    ''' Logs in with getUserDetailsPro, as the Box login dialog does. An accepted reply is id, name,
    ''' type and email in elements 0 to 3, kept in the session; an empty reply, or one whose first
    ''' element is not numeric, is an invalid login.
    ''' </summary>
    Public Sub click_OK()
        mbValid = False
        Me.Cursor = Cursors.WaitCursor
        lblTest.Text = getLangMessage("Please wait ...")
        Application.DoEvents()

        ' The client sits inside the Try: disposing a client whose channel has faulted throws too.
        Try
            Dim vUser() As String
            Using PM5 As New PM5userSoapClient
                vUser = WebCall(Function() PM5.getUserDetailsPro(UsernameTextBox.Text, PasswordTextBox.Text, My.Computer.Name))
            End Using
            CurrentUser.Saveusername(UsernameTextBox.Text)
            If vUser Is Nothing OrElse vUser.Length = 0 OrElse Not IsNumeric(vUser(0)) Then
                lblTest.Text = getLangWebMsg("Invalid login!")
            Else
                lblTest.Text = getLangMessage("Welcome, ") & vUser(1).ToString
                gUserID = CInt(vUser(0))
                gUserName = vUser(1).ToString
                gUserType = vUser(2).ToString
                ' "Expired" accounts are treated as "Registered" for the session.
                If gUserType = "Expired" Then
                    gUserType = "Registered"
                End If
                gUserEmail = vUser(3).ToString
                gPassword = PasswordTextBox.Text
                mbValid = True
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            lblTest.Text = ""
            ShowMessageBox(getLangWebMsg("Cannot connect, please check your internet connection"), getLangMessage("Error"), "OK", "")
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub PasswordTextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasswordTextBox.GotFocus
        ' Selecting all lets typing replace a remembered password.
        PasswordTextBox.SelectionStart = 0
        PasswordTextBox.SelectionLength = PasswordTextBox.TextLength
    End Sub
End Class
