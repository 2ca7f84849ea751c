' Collects a product key and registrant details, checks them, and sends them to an activation web
' service, saving the returned activation code through UserReg when the key is accepted. Load
' shows the conditions panel first, and the Next and Conditions buttons switch between it and the
' registration panel. OK runs ValidEntries, which fills the shared strErrMessage, ctl and
' strCountry fields, then checks connectivity before calling the service. mbActivateSuccess
' becomes True only after the token is stored, and FormClosing reads it to force a Cancel result
' in every other case.
Imports System.Text.RegularExpressions

Public Class Activation
    Dim strErrMessage As String = ""
    ''' <summary>
    ''' Control that failed validation, which OK_Button_Click focuses after showing strErrMessage.
    ''' </summary>
    Dim ctl As Control
    Dim strTitle As String = ""
    Dim strCountry As String
    ''' <summary>
    ''' Set True only after a successful activation. Every other path leaves it False, so
    ''' FormClosing reports Cancel.
    ''' </summary>
    Dim mbActivateSuccess As Boolean

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        If Not ValidEntries() Then
            ' The same validation text is used as both the message and the caption.
            ShowMessageBox(strErrMessage, strErrMessage, "OK", "")
            ctl.Focus()
            Exit Sub
        End If
        If Not IsConnected() Then
            ShowMessageBox(getLangWebMsg("You must be connected to the internet to activate MibeVel!"), getLangWebMsg("No connection detected"), "OK", "")
            Exit Sub
        End If

        Dim myWaitForm As frmWait
        Me.Cursor = Cursors.WaitCursor

        myWaitForm = New frmWait
        myWaitForm.lblwait.Text = getLangMessage("Please wait ...")
        myWaitForm.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.Enabled = False
        myWaitForm.TopMost = True
        myWaitForm.StartPosition = FormStartPosition.CenterScreen
        myWaitForm.Show()
        Application.DoEvents()

        Try
            Dim myService As New PMActivationServiceReference.PMActivationServiceSoapClient()
            Dim actreturn As New PMActivationServiceReference.ActivationReturn

            myWaitForm.Close()
            Me.Cursor = Cursors.Default
            Me.Enabled = True

            ' strCountry was captured by ValidEntries. strTitle is passed as it stands, since
            ' nothing here assigns it.
            actreturn = WebCall(Function() myService.activateProduct(tbKey.Text, tbemail1.Text, 3, strTitle, tbForename.Text, tbSurname.Text, tbOrg.Text, strCountry))

            Dim Activated As Boolean = actreturn.productKeyAccepted
            Dim Success As Boolean = actreturn.success
            Dim ActivationCode As String = actreturn.activationCode

            ' Both flags must be true. A rejected key keeps the form open with focus on the key
            ' box, while an accepted key without success closes the form as a failure.
            If Success And Activated Then
                UserReg.TokenKey = ActivationCode
                ' If the code cannot be stored, the form closes with mbActivateSuccess False, so
                ' the caller receives Cancel.
                If UserReg.setActiveToken Then
                    ShowMessageBox(getLangMessage("MibeVel has been successfully registered and activated. Please keep a note of your Product Key"), getLangMessage("Successful activation"), "OK", "")
                    mbActivateSuccess = True
                    DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                Else
                    ShowMessageBox(getLangMessage("There has been a problem activating your Product Key. Please try again later."), getLangMessage("Activation not successful"), "OK", "")
                    mbActivateSuccess = False
                    Me.Close()
                End If
            Else
                If Not Activated Then
                    ShowMessageBox(getLangMessage("Incorrect Product Key - please re-enter"), getLangMessage("Invalid product key"), "OK", "")
                    tbKey.Focus()
                    Exit Sub
                Else
                    ShowMessageBox(getLangMessage("This Product Key has been used more times than is permitted by the Licence terms and conditions – contact activation@vendor.example or phone (+44) 0000 000000 with your Product Key and personal details for further information."), strTitle, "OK", "")
                    mbActivateSuccess = False
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ' Covers failures in creating the client or in the call. The form stays open so the
            ' user can retry.
            myWaitForm.Close()
            Me.Cursor = Cursors.Default
            ShowMessageBox(getLangMessage("Registration has failed with an error:") & vbCrLf & ex.Message & vbCrLf & getLangMessage("Please make sure you use a valid email address or") & vbCrLf & getLangWebMsg("check your internet connection and try again later."), getLangMessage("Registration failure"), "OK", "")
        End Try
    End Sub

    Private Function ValidEmail(ByVal sCheckEmailAddress As String) As Boolean

        Try
            ' Requires word or hyphen segments, an @, and a domain with at least one dot. For
            ' example, "a.b@c-d.uk" matches, but "a@b" fails because it has no dot after the @.
            Return Regex.IsMatch(sCheckEmailAddress, "^([\w-]+\.)*?[\w-]+@[\w-]+\.([\w-]+\.)*?[\w]+$")
        Catch
            ' Any exception, such as one from a Nothing input, counts as invalid.
            Return False
        End Try

    End Function

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        mbActivateSuccess = False
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Function ValidEntries() As Boolean
        ' Checks run in order, and each later one is guarded by ValidEntries, so only the first
        ' failure sets ctl and strErrMessage.
        ValidEntries = True

        ctl = tbKey
        If tbKey.Text = "" Then
            ValidEntries = False
            ctl = tbKey
            strErrMessage = getLangMessage("Please enter your Product Key!")
        End If

        ' Forename and surname are required only when the organisation is blank. For example, an
        ' organisation of "X" with empty names passes.
        If ValidEntries And tbOrg.Text = "" Then
            If ValidEntries Then
                If tbForename.Text = "" Then
                    ValidEntries = False
                    ctl = tbForename
                    strErrMessage = getLangMessage("Please enter your full name or organisation!")
                End If
            End If

            If ValidEntries Then
                If tbSurname.Text = "" Then
                    ValidEntries = False
                    ctl = tbSurname
                    strErrMessage = getLangMessage("Please enter your full name or organisation!")
                End If
            End If
        End If

        If ValidEntries Then
            If Not ValidEmail(tbemail1.Text) Then
                ValidEntries = False
                ctl = tbemail1
                strErrMessage = getLangMessage("Invalid email address!")
            End If
        End If

        If ValidEntries Then
            If Trim(tbemail1.Text) <> Trim(tbemail2.Text) Then
                ValidEntries = False
                ctl = tbemail2
                strErrMessage = getLangMessage("Email addresses do not match!")
            End If
        End If

        If ValidEntries Then
            If cbCountry.Text = "" Then
                ValidEntries = False
                ctl = cbCountry
                strErrMessage = getLangMessage("Please select country!")
            Else
                ' The country is captured only once every earlier check has passed.
                strCountry = cbCountry.Text
            End If
        End If

        Return ValidEntries
    End Function
    Private Sub Activation_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Any close without a successful activation, including the title-bar close, returns
        ' Cancel.
        If Not mbActivateSuccess Then
            DialogResult = Windows.Forms.DialogResult.Cancel
        End If

    End Sub

    Private Sub Activation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The shared country list is built once and reused by later openings.
        If colCountries Is Nothing Then
            setCountries()
        End If
        cbCountry.DataSource = colCountries

        If cbCountry.Items.Count > 0 Then
            ' The default is set only when the list has items.
            cbCountry.Text = "UNITED KINGDOM"
        End If

        Me.pnlTop.BackColor = CurrentUser.mainBackColour
        Me.lblWelcome.ForeColor = CurrentUser.controlForeColour
        Me.lblWelcome.Font = New Font(My.Settings.fontctl.FontFamily, CurrentUser.ctlFontsize, FontStyle.Regular)
        Me.BackColor = CurrentUser.mainBackColour

        mbActivateSuccess = False

        settablelayout(tlpRegister, 1)
        ' Uses integer division, so a 601-pixel form gives a 300-pixel drop-down.
        cbCountry.DropDownHeight = Me.Height \ 2
        '*** Split conditions and Register dialogs into 2 screens
        settablelayout(tlpConditions, 1)
        ' The conditions appear first, and the registration panel is shown only through btnNext.
        pnlRegister.Visible = False
        tlpConditions.Visible = True
    End Sub

    Private Sub Btnkey_Click(sender As Object, e As EventArgs) Handles btnKey.Click
        Try
            ' Any failure to open the link is ignored, so the dialog stays usable.
            PMSoftwareLink("https://www.vendor.example/support/manage-my-product-key")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        ' Hides the conditions and shows the registration fields, the reverse of
        ' btnConditions_Click.
        tlpConditions.Visible = False
        pnlRegister.Visible = True
    End Sub

    Private Sub btnConditions_Click(sender As Object, e As EventArgs) Handles btnConditions.Click
        pnlRegister.Visible = False
        tlpConditions.Visible = True
    End Sub
End Class
