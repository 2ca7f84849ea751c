''' <summary>
''' Dialog that shows help text in a rich text box, as RTF markup or plain text, with an optional
''' button that opens a link. The constructor fills the text, sets up the button and stores the link
''' in strURL for the click handler, then applies the current user's font and colours.
''' </summary>
Public Class QuickHelp
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Dim strURL As String = ""
    Sub New(strText As String, strfname As String, llText As String, llURL As String, showvideo As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

 

        ' Add any initialization after the InitializeComponent() call.
        If strfname <> "" Then
            ' A non-empty strfname is loaded as RTF markup and takes priority over strText.
            rtb.Rtf = strfname
        Else
            rtb.Text = strText
        End If
        ' With no URL the button is hidden and strURL stays empty.
        If llURL = "" Then
            btnVideo.Visible = False
        Else
            strURL = llURL
            btnVideo.Visible = True
            ' With no link text, the URL itself becomes the button caption.
            If llText = "" Then
                btnVideo.Text = llURL
            Else
                btnVideo.Text = llText
            End If
        End If
        settablelayout(TableLayoutPanel1, 1) ' sets the tablelayout and cotrls within it to the required font size.
        ' Set after the table layout call, so these font and colour values are the last ones
        ' applied to rtb.
        rtb.Font = New Font(My.Settings.fontctl.FontFamily, CurrentUser.ctlFontsize, FontStyle.Regular)
        rtb.BackColor = CurrentUser.controlBackColour
        rtb.ForeColor = CurrentUser.controlForeColour
    End Sub

    Private Sub btnVideo_Click(sender As Object, e As EventArgs) Handles btnVideo.Click
        If strURL <> "" Then
            PMSoftwareLink(strURL)
        End If

    End Sub
End Class
