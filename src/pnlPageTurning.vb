''' <summary>
''' Shows the user's page-turning preferences and writes each change straight to CurrentUser as a
''' control is used, so Save has nothing to do and the panel never reports pending changes.
''' LoadSettings must run first: it fills the controls from CurrentUser, and the event handlers then
''' store each edit. The two image buttons act as a radio pair, with the choice held in intOption.
''' </summary>
Public Class pnlPageTurning
    Implements iUserControlPrefPanel

    Dim intOption As Integer = 1

    Public Function hasChanges() As Boolean Implements iUserControlPrefPanel.hasChanges
        Return False
    End Function

    Public Function IsValid() As Boolean Implements iUserControlPrefPanel.IsValid
        Return True
    End Function

    Public Sub LoadSettings() Implements iUserControlPrefPanel.LoadSettings
        ' Any stored value other than 1 becomes option 0, and setoption then saves that 0 back.
        If CurrentUser.PageTurnUse = 1 Then intOption = 1 Else intOption = 0
        setoption()
        CurrentUser.maxFsize = 72
        fillLinescbo()
        txtDelay.Text = Format(CurrentUser.minDelay / 1000, "0.000")
        settablelayout(TableLayoutPanel1, 1)
    End Sub

    Private Sub setoption()
        If intOption = 0 Then
            btnScroll.Image = My.Resources.rbchecked
            btnScrollPlus.Image = My.Resources.rbunchecked
        Else
            btnScroll.Image = My.Resources.rbunchecked
            btnScrollPlus.Image = My.Resources.rbchecked
        End If
        If CurrentUser.PageTurnUse <> intOption Then
            CurrentUser.PageTurnUse = intOption
            CurrentUser.SavePageTurnUse()
        End If

    End Sub

    Public Sub Save() Implements iUserControlPrefPanel.Save
    End Sub

    Private Sub fillLinescbo()
        cbLines.Items.Clear()
        For i As Integer = 20 To 44
            cbLines.Items.Add(i.ToString)
        Next
        cbLines.SelectedItem = CurrentUser.maxLines.ToString
    End Sub


    Private Sub txtDelay_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDelay.KeyPress
        Select Case e.KeyChar
            Case "."c
            Case Else
                ' Blocks characters above '9' except the point; non-numeric text that still gets
                ' through is undone in TextChanged.
                If Asc(e.KeyChar) > 57 Then e.Handled = True
        End Select
    End Sub

    Private Sub txtDelay_TextChanged(sender As Object, e As EventArgs) Handles txtDelay.TextChanged
        If txtDelay.Text <> String.Empty Then
            If Not IsNumeric(txtDelay.Text) Then
                ' Restoring the text raises TextChanged again, this time with a numeric value.
                txtDelay.Text = Format(CurrentUser.minDelay / 1000, "0.000")
            Else
                Dim d As Double = CDbl(txtDelay.Text) * 1000
                ' Seconds become milliseconds, capped at 5000: "1.5" gives 1500, while "6" gives
                ' 5000, which leaves minDelay unchanged but still calls setPageturnDelay.
                Dim i As Integer = If(d < 5000, CInt(d), 5000)
                If CurrentUser.minDelay <> i Then
                    If i < 5000 Then CurrentUser.minDelay = i
                    CurrentUser.setPageturnDelay()
                End If
            End If
        End If
    End Sub

    Private Sub btnScroll_Click(sender As Object, e As EventArgs) Handles btnScroll.Click
        intOption = 0
        setoption()
    End Sub

    Private Sub btnScrollPlus_Click(sender As Object, e As EventArgs) Handles btnScrollPlus.Click
        intOption = 1
        setoption()
    End Sub
    Private Sub cbLines_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbLines.SelectedIndexChanged
        ' Compares as strings, so choosing the count already stored saves nothing.
        If cbLines.SelectedItem <> CurrentUser.maxLines.ToString Then
            CurrentUser.maxLines = CInt(cbLines.SelectedItem)
            CurrentUser.SaveMaxLines()
        End If
    End Sub

    Private Sub pnlPageTurning_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Sizes the drop-down to show about ten items.
        cbLines.DropDownHeight = CInt((cbLines.ItemHeight + 0.2) * 10)
    End Sub
End Class
