' Shows a message in a dialog whose OK and Cancel buttons set the matching DialogResult before
' closing, so a modal caller can tell which was pressed. On load it applies the current user's
' colours and control font size.
Option Explicit On
Option Strict On

Public Class frmMessageBox

    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmMessageBox_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.BackColor = CurrentUser.mainBackColour
        settablelayout(TableLayoutPanel1, 1)
        tbMessage.Font = New System.Drawing.Font(My.Settings.fontctl.FontFamily, CurrentUser.ctlFontsize, System.Drawing.FontStyle.Regular)
        tbMessage.BackColor = CurrentUser.controlBackColour
        tbMessage.ForeColor = CurrentUser.controlForeColour
    End Sub

End Class
