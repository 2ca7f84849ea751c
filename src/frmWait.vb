''' <summary>
''' A small window that says the program is busy. Callers set lblwait's text, show it while they
''' work and close it when they are done; the default instance is used the same way.
''' </summary>
Public Class frmWait

    Public Sub New()
        InitializeComponent()
        If CurrentUser IsNot Nothing Then
            lblwait.Text = getLangMessage("Please wait ...")
        End If
    End Sub

    Private Sub frmWait_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Painted straight away, since the caller usually blocks the UI thread next.
        Refresh()
    End Sub
End Class
