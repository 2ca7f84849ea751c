Public Class frmInputBox

  ''' <summary>
  ''' Esc and the Cancel button close with DialogResult.Cancel through designer settings.
  ''' </summary>
  Public Sub New()
    InitializeComponent()

  End Sub
End Class
