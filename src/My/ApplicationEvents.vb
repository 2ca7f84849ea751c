Namespace My
    ''' <summary>
    ''' Start-up: the user, the language and the licence gate come before the home form.
    ''' </summary>
    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            CurrentUser = New UserDetails
            CurrentUser.setuserLang()
            UserReg = New UserRegistration
            ' An unregistered copy must be activated; anything but OK ends the program.
            If Not UserReg.IsRegistered Then
                If Activation.ShowDialog() <> DialogResult.OK Then e.Cancel = True
            End If
        End Sub
    End Class
End Namespace
