''' <summary>
''' Hides the mouse cursor while the form is open and shows it again on closing. The form closes on
''' a key press, a mouse click, or a pointer move of more than 10 pixels from the first position it
''' sees.
''' </summary>
Public Class frmCanvas

    Private Sub frmCanvas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        System.Windows.Forms.Cursor.Show()
    End Sub

    Private Sub frmCanvas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        System.Windows.Forms.Cursor.Hide()
    End Sub

    Private Sub frmCanvas_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        ' Static locals keep their values between calls, so the first MouseMove only records a
        ' baseline. For example, with a baseline of (100,100), a move to (111,100) closes the form
        ' because 11 > 10, but (110,100) does not.
        Static bMouseMove As Boolean
        Static lngX As Long
        Static lngY As Long
        If Not bMouseMove Then
            bMouseMove = True
            lngX = e.X
            lngY = e.Y
            Exit Sub
        End If
        If Math.Abs(e.X - lngX) > 10 Or Math.Abs(e.Y - lngY) > 10 Then
            Me.Close()
        End If
    End Sub

    Private Sub frmCanvas_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        Me.Close()
    End Sub

    Private Sub frmCanvas_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        e.Handled = True
        ' Only a key press sets gCanvas, which tells it apart from closing by the mouse.
        gCanvas = True
        Me.Close()
    End Sub
End Class
