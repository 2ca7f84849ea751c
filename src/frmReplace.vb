''' <summary>
''' Find and replace in the text being edited: activeParent is the form that opened it, and the work
''' is done in that form's active RichTextBoxPrintCtrl (see frmFind.TargetBox).
''' </summary>
Public Class frmReplace
    Public activeParent As Form

    Private Sub frmReplace_Load(sender As Object, e As EventArgs) Handles Me.Load
        If activeParent IsNot Nothing Then Owner = activeParent
        Dim rtb As RichTextBoxPrintCtrl = frmFind.TargetBox(activeParent)
        If rtb IsNot Nothing AndAlso rtb.SelectionLength > 0 AndAlso rtb.SelectedText.IndexOf(vbLf) = -1 Then
            tbFind.Text = rtb.SelectedText
        End If
        tbFind.SelectAll()
    End Sub

    Private Sub btnFindNext_Click(sender As Object, e As EventArgs) Handles btnFindNext.Click
        If tbFind.Text = "" Then Exit Sub
        Dim rtb As RichTextBoxPrintCtrl = frmFind.TargetBox(activeParent)
        If rtb Is Nothing Then Exit Sub
        If frmFind.FindNext(rtb, tbFind.Text, chkMatchCase.Checked) < 0 Then NotFound()
    End Sub

    ''' <summary>
    ''' Replaces the selection when it is the text looked for, then selects the next match.
    ''' </summary>
    Private Sub btnReplace_Click(sender As Object, e As EventArgs) Handles btnReplace.Click
        If tbFind.Text = "" Then Exit Sub
        Dim rtb As RichTextBoxPrintCtrl = frmFind.TargetBox(activeParent)
        If rtb Is Nothing OrElse rtb.ReadOnly Then Exit Sub
        Dim cmp As StringComparison = If(chkMatchCase.Checked, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
        If String.Equals(rtb.SelectedText, tbFind.Text, cmp) Then
            rtb.SelectedText = tbReplace.Text
        End If
        If frmFind.FindNext(rtb, tbFind.Text, chkMatchCase.Checked) < 0 Then NotFound()
    End Sub

    Private Sub btnReplaceAll_Click(sender As Object, e As EventArgs) Handles btnReplaceAll.Click
        If tbFind.Text = "" Then Exit Sub
        Dim rtb As RichTextBoxPrintCtrl = frmFind.TargetBox(activeParent)
        If rtb Is Nothing OrElse rtb.ReadOnly Then Exit Sub
        Dim n As Integer = ReplaceAll(rtb, tbFind.Text, tbReplace.Text, chkMatchCase.Checked)
        ShowMessageBox(n.ToString & " replacement(s) made.", "Replace", "OK", "")
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub

    Private Sub NotFound()
        ShowMessageBox("The text """ & tbFind.Text & """ was not found.", "Replace", "OK", "")
    End Sub

    ''' <summary>
    ''' Replaces every match of strFind in rtb, from the top, through the selection, so each
    ''' replacement keeps the font and colour of the text it replaces. Returns the number made.
    ''' </summary>
    Friend Shared Function ReplaceAll(rtb As RichTextBox, strFind As String, strReplace As String, matchCase As Boolean) As Integer
        Dim cmp As StringComparison = If(matchCase, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
        Dim n As Integer = 0
        Dim start As Integer = 0
        Dim idx As Integer = rtb.Text.IndexOf(strFind, start, cmp)
        While idx >= 0
            rtb.Select(idx, strFind.Length)
            rtb.SelectedText = strReplace
            n += 1
            start = idx + strReplace.Length
            If start > rtb.TextLength Then Exit While
            idx = rtb.Text.IndexOf(strFind, start, cmp)
        End While
        Return n
    End Function
End Class
