' Stand-in for the Syncfusion Windows Forms popup container, which can't be had here: a Panel that
' stays hidden until ShowPopup shows it over its form, and HidePopup hides it again.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Syncfusion.Windows.Forms

    Public Class PopupControlContainer
        Inherits Panel

        ' The control the designer put the popup in. ShowPopup lifts the popup onto the form so
        ' that it is not clipped by that control, and HidePopup puts it back.
        Private mHome As Control

        Public Sub New()
            MyBase.New()
            Visible = False
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
        End Sub

        ''' <summary>The control the popup belongs to; the designer sets it, nothing reads it.</summary>
        Public Property ParentControl As Control

        Public ReadOnly Property IsShowing As Boolean
            Get
                Return Visible
            End Get
        End Property

        ''' <summary>
        ''' Shows the popup over its form. The callers work the point out from their own size, as
        ''' in (Me.Width - popup.Width) / 2, so the point is read in the coordinates of the control
        ''' that holds the popup and turned into a place on the form from there.
        ''' </summary>
        Public Sub ShowPopup(pt As Point)
            If mHome Is Nothing Then mHome = Parent
            Dim frm As Form = Nothing
            If mHome IsNot Nothing Then frm = mHome.FindForm()
            If frm Is Nothing OrElse mHome Is Nothing Then
                Location = pt
            Else
                Dim onScreen As Point = mHome.PointToScreen(pt)
                If Parent IsNot frm Then frm.Controls.Add(Me)
                Dim p As Point = frm.PointToClient(onScreen)
                ' Kept inside the form where it fits, at the size it takes once shown.
                Visible = True
                If p.X + Width > frm.ClientSize.Width Then p.X = frm.ClientSize.Width - Width
                If p.Y + Height > frm.ClientSize.Height Then p.Y = frm.ClientSize.Height - Height
                If p.X < 0 Then p.X = 0
                If p.Y < 0 Then p.Y = 0
                Location = p
            End If
            Visible = True
            BringToFront()
        End Sub

        Public Sub HidePopup()
            Visible = False
            If mHome IsNot Nothing AndAlso Parent IsNot mHome AndAlso Not mHome.IsDisposed Then
                mHome.Controls.Add(Me)
            End If
        End Sub

    End Class

End Namespace
