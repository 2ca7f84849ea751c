''' <summary>
''' Find in the text being edited. activeParent is the form that opened it (the song editor); the
''' search runs in that form's active RichTextBoxPrintCtrl, such as the chord sheet or the lyrics,
''' from the caret onwards and round to the top.
''' </summary>
Public Class frmFind
    Public activeParent As Form

    Private Sub frmFind_Load(sender As Object, e As EventArgs) Handles Me.Load
        If activeParent IsNot Nothing Then Owner = activeParent
        Dim rtb As RichTextBoxPrintCtrl = TargetBox(activeParent)
        ' A selection on one line is offered as the text to find.
        If rtb IsNot Nothing AndAlso rtb.SelectionLength > 0 AndAlso rtb.SelectedText.IndexOf(vbLf) = -1 Then
            tbFind.Text = rtb.SelectedText
        End If
        tbFind.SelectAll()
    End Sub

    Private Sub btnFindNext_Click(sender As Object, e As EventArgs) Handles btnFindNext.Click
        If tbFind.Text = "" Then Exit Sub
        Dim rtb As RichTextBoxPrintCtrl = TargetBox(activeParent)
        If rtb Is Nothing Then Exit Sub
        If FindNext(rtb, tbFind.Text, chkMatchCase.Checked) < 0 Then
            ShowMessageBox("The text """ & tbFind.Text & """ was not found.", "Find", "OK", "")
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' The box to search in: the control last active in frm, followed down through its panels, when
    ''' that is a RichTextBoxPrintCtrl; otherwise the first one shown on frm that can be edited.
    ''' </summary>
    Friend Shared Function TargetBox(frm As Form) As RichTextBoxPrintCtrl
        If frm Is Nothing Then Return Nothing
        Dim c As Control = frm.ActiveControl
        While TypeOf c Is ContainerControl AndAlso DirectCast(c, ContainerControl).ActiveControl IsNot Nothing
            c = DirectCast(c, ContainerControl).ActiveControl
        End While
        If TypeOf c Is RichTextBoxPrintCtrl Then Return DirectCast(c, RichTextBoxPrintCtrl)
        Return FirstBox(frm)
    End Function

    Private Shared Function FirstBox(parent As Control) As RichTextBoxPrintCtrl
        For Each c As Control In parent.Controls
            If Not c.Visible Then Continue For
            If TypeOf c Is RichTextBoxPrintCtrl AndAlso Not DirectCast(c, RichTextBoxPrintCtrl).ReadOnly Then
                Return DirectCast(c, RichTextBoxPrintCtrl)
            End If
            Dim inner As RichTextBoxPrintCtrl = FirstBox(c)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Selects the next match of strFind after the current selection, going round to the top when
    ''' the end is reached. Returns its index, or -1 when the text holds no match.
    ''' </summary>
    Friend Shared Function FindNext(rtb As RichTextBox, strFind As String, matchCase As Boolean) As Integer
        Dim txt As String = rtb.Text
        Dim cmp As StringComparison = If(matchCase, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
        Dim start As Integer = Math.Min(rtb.SelectionStart + rtb.SelectionLength, txt.Length)
        Dim idx As Integer = txt.IndexOf(strFind, start, cmp)
        If idx = -1 AndAlso start > 0 Then idx = txt.IndexOf(strFind, 0, cmp)
        If idx >= 0 Then
            rtb.HideSelection = False
            rtb.Select(idx, strFind.Length)
            rtb.ScrollToCaret()
        End If
        Return idx
    End Function
End Class
