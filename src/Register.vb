' Registration form logic that checks the entered account details, sends them to a SOAP web
' service and, on success, records the username and password locally. isValid runs ValidEntries,
' which stores the first failing field's message and control in shared fields, then shows that
' message and focuses the control. k does no validation of its own: it disables the form behind a
' wait window, calls the service, and restores the form on both the success and the exception
' path. The caller gets the service's reply string back, or "Failed" after an exception.
Imports System.Text.RegularExpressions

Public Class Register

    ''' <summary>
    ''' Control that failed the most recent validation, used by isValid to move focus back to it.
    ''' </summary>
    Private ctl As Control

    ''' <summary>
    ''' Message from the most recent ValidEntries run; it is empty when every check passed, and
    ''' ErrorMessage returns it.
    ''' </summary>
    Private strErrMessage As String


    Public Function isValid() As Boolean

        If ValidEntries() = False Then
            ' The same message is used as both the box text and its title.
            AFmodule.ShowMessageBox(strErrMessage, strErrMessage, "OK", "")
            ctl.Focus()
            Return False
        End If
        Return True
    End Function

    Public Function ErrorMessage() As String
        Return strErrMessage
    End Function

    Public Function k() As String
        Dim strResult As String = ""

        Cursor = Cursors.WaitCursor
        Dim w As New frmWait
        w.lblwait.Text = LanguageStrings.getLangMessage("Please wait ...")
        w.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.Enabled = False
        w.TopMost = True
        w.StartPosition = FormStartPosition.CenterScreen

        w.Show()
        ' Lets the wait window paint before the blocking service call starts.
        Application.DoEvents()
        Try
            Using client As New PM5WebService.PM5userSoapClient
                strResult = WebCall(Function() client.PM5Register(tbUsername.Text, tbPassword1.Text, tbForename.Text, tbSurname.Text, tbemail1.Text, tbDisplayName.Text))
            End Using
            w.Close()
            Me.Cursor = Cursors.Default
            Me.Enabled = True
            ' Only the exact reply "Success" counts as success; any other reply is shown to the
            ' user below the failure text.
            If strResult <> "Success" Then
                AFmodule.ShowMessageBox(LanguageStrings.getLangMessage("Registration has failed.") & vbCrLf & strResult, LanguageStrings.getLangMessage("Registration failure"), "OK", "")
            Else
                'complete registration process
                CurrentUser.Saveusername(tbUsername.Text)
                gPassword = tbPassword1.Text
            End If
        Catch ex As Exception
            w.Close()
            Me.Cursor = Cursors.Default
            AFmodule.ShowMessageBox(LanguageStrings.getLangMessage("Registration has failed with an error:") & vbCrLf _
                                    & ex.Message & vbCrLf _
                                    & LanguageStrings.getLangMessage("Please make sure you use a valid email address or") & vbCrLf _
                                    & LanguageStrings.getLangWebMsg("check your internet connection and try again later."), LanguageStrings.getLangMessage("Registration failure"), "OK", "")
            ' After an exception the caller still receives a value other than "Success".
            strResult = "Failed"
        End Try
        ' The Catch branch does not re-enable the form itself, so this line covers that path.
        Me.Enabled = True
        Return strResult
    End Function

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, so only one message is reported.
    ''' With an empty username and a short password, only "Please enter username" is set.
    ''' </summary>
    Private Function ValidEntries() As Boolean
        Dim bOK As Boolean = True
        ctl = tbUsername
        strErrMessage = ""
        If tbUsername.Text = "" Then
            ctl = tbUsername
            strErrMessage = "Please enter username"
            Return False
        ElseIf tbPassword1.Text = "" Then
            ctl = tbPassword1
            strErrMessage = "Please enter password"
            Return False
        ElseIf tbPassword1.TextLength < 7 Then
            ctl = tbPassword1
            strErrMessage = "Password must be at least 7 characters"
            Return False
        ElseIf tbPassword1.Text <> tbPassword2.Text Then
            ctl = tbPassword2
            strErrMessage = "Passwords do not match!"
            Return False
        ElseIf tbDisplayName.Text = "" Then
            ctl = tbDisplayName
            strErrMessage = "Please enter a display name"
            Return False
        ElseIf tbForename.Text = "" Then
            ctl = tbForename
            strErrMessage = "Please enter your first name"
            Return False
        ElseIf tbSurname.Text = "" Then
            ctl = tbSurname
            strErrMessage = "Please enter your surname"
            Return False
        ElseIf ValidEmail(tbemail1.Text) = False Then
            ctl = tbemail1
            strErrMessage = LanguageStrings.getLangMessage("Invalid email address!")
            Return False
        ElseIf bOK Then
            If Trim(tbemail1.Text) <> Trim(tbemail2.Text) Then
                ctl = tbemail2
                strErrMessage = LanguageStrings.getLangMessage("Email addresses do not match!")
                Return False
            End If
        End If
        Return bOK
    End Function

    Private Function ValidEmail(ByVal sCheckEmailAddress As String) As Boolean
        Dim bResult As Boolean
        Try
            bResult = Regex.IsMatch(sCheckEmailAddress, "^([\w-]+\.)*?[\w-]+@[\w-]+\.([\w-]+\.)*?[\w]+$")
        Catch ex As Exception
            ' Any exception from the match, such as a Nothing input, is treated as an invalid
            ' address.
            Return False
        End Try
        Return bResult
    End Function

    Private Sub llTerms_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llTerms.LinkClicked
        Try
            ' Opens the terms page with the system's default handler; if that throws, a connection
            ' message is shown instead.
            System.Diagnostics.Process.Start("https://www.termsportal.example/Account-Types/Terms-of-Service")
        Catch ex As Exception
            AFmodule.ShowMessageBox(LanguageStrings.getLangWebMsg("Cannot load page, please check your internet connection"),
                               LanguageStrings.getLangWebMsg("Unable to connect"), "OK", "")

        End Try
    End Sub
End Class
