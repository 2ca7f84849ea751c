' Shows report text in a modal dialog whose rtbReport is styled at load from the current user's
' colours, the saved control font family and the user's font size. Its menu copies or selects text
' in the focused box, and OK closes it with DialogResult.OK.
Imports System.Windows.Forms

Public Class Report

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub tsmCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmCopy.Click
        If TypeOf Me.ActiveControl Is TextBox Then
            ' Copies only the selection as plain text; focus on any other kind of control copies
            ' nothing.
            Clipboard.SetDataObject(CType(Me.ActiveControl, TextBox).SelectedText)
        ElseIf TypeOf Me.ActiveControl Is RichTextBox Then
            Clipboard.SetDataObject(CType(Me.ActiveControl, RichTextBox).SelectedText)
        End If
    End Sub
    Private Sub tsmSelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSelAll.Click
        ' Select all acts only on a RichTextBox; a focused TextBox is left alone.
        If TypeOf Me.ActiveControl Is RichTextBox Then
            With CType(Me.ActiveControl, RichTextBox)
                .SelectionStart = 0
                .SelectionLength = CType(Me.ActiveControl, System.Windows.Forms.RichTextBox).TextLength
            End With
        End If
    End Sub

    Private Sub Report_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = CurrentUser.controlBackColour
        settablelayout(TableLayoutPanel1, 1)
        rtbReport.Font = New System.Drawing.Font(My.Settings.fontctl.FontFamily, CSng(CurrentUser.ctlFontsize), System.Drawing.FontStyle.Regular)
        rtbReport.BackColor = CurrentUser.controlBackColour
        rtbReport.ForeColor = CurrentUser.controlForeColour
    End Sub
End Class
