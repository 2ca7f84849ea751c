' Lists song titles from the first table of the DataSet passed to the constructor, and OK or
' Cancel closes the dialog with the matching DialogResult.
Imports System.Windows.Forms

Public Class ViewPLLocal
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    Sub New(ds As DataSet)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            Dim lb As ListBox = lbSongs
            ' A null DataSet or one with no tables throws here; the error is shown in a message
            ' box and the dialog still opens with an empty list.
            lb.DataSource = ds.Tables(0)
            lb.DisplayMember = "Title"
        Catch ex As Exception
            gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
        End Try

    End Sub

    Private Sub ViewPLLocal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        settablelayout(TableLayoutPanel1, 1)
    End Sub
End Class
