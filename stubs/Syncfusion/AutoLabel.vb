' Stand-in for the Syncfusion Windows Forms auto label, which can't be had here: a Label that keeps
' itself at an offset (DX, DY) from the control it labels.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Syncfusion.Windows.Forms.Tools

    Public Enum AutoLabelPosition
        Top
        Custom
    End Enum

    Public Class AutoLabel
        Inherits Label

        Private mLabeled As Control
        Private mDX As Integer
        Private mDY As Integer

        Public Sub New()
            MyBase.New()
            AutoSize = True
        End Sub

        Public Property Position As AutoLabelPosition = AutoLabelPosition.Top

        Public Property DX As Integer
            Get
                Return mDX
            End Get
            Set(value As Integer)
                mDX = value
                FollowLabeled()
            End Set
        End Property

        Public Property DY As Integer
            Get
                Return mDY
            End Get
            Set(value As Integer)
                mDY = value
                FollowLabeled()
            End Set
        End Property

        Public Property LabeledControl As Control
            Get
                Return mLabeled
            End Get
            Set(value As Control)
                If mLabeled IsNot Nothing Then RemoveHandler mLabeled.LocationChanged, AddressOf LabeledMoved
                mLabeled = value
                If mLabeled IsNot Nothing Then AddHandler mLabeled.LocationChanged, AddressOf LabeledMoved
                FollowLabeled()
            End Set
        End Property

        Private Sub LabeledMoved(sender As Object, e As EventArgs)
            FollowLabeled()
        End Sub

        ' With Top the label sits above the control, DY above its top edge (DY is negative); with
        ' Custom it sits at (DX, DY) from the control's corner. Both read the same offsets.
        Private Sub FollowLabeled()
            If mLabeled Is Nothing Then Exit Sub
            Location = New Point(mLabeled.Left + mDX, mLabeled.Top + mDY)
        End Sub

    End Class

End Namespace
