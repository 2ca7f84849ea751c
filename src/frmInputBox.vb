''' <summary>
''' Dialog whose OK button sets an OK result, closing a modally shown form.
''' </summary>
Public Class frmInputBox

  Public Sub New()
    InitializeComponent()

  End Sub

  Private Sub cmdOKBtn_Click(sender As Object, e As EventArgs) Handles cmdOKBtn.Click
    Me.DialogResult = System.Windows.Forms.DialogResult.OK
  End Sub
End Class
