' Stand-in for the Syncfusion Windows Forms track bar, which can't be had here: the standard TrackBar
' with the range given at construction and the look settings the designers assign.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Syncfusion.Windows.Forms.Tools

    Public Class TrackBarEx
        Inherits TrackBar

        Public Enum Theme
            Office2007
            Flat
        End Enum

        Public Sub New()
            MyBase.New()
            TickStyle = TickStyle.None
        End Sub

        Public Sub New(minValue As Integer, maxValue As Integer)
            Me.New()
            SetRange(minValue, maxValue)
            LargeChange = Math.Max(1, (maxValue - minValue) \ 10)
        End Sub

        ' Look settings only; the standard TrackBar draws itself.
        Public Property BeforeTouchSize As Size
        Public Property ButtonSignColor As Color
        Public Property ChannelHeight As Integer
        Public Property DecreaseButtonSize As Size
        Public Property IncreaseButtonSize As Size
        Public Property EnableTouchMode As Boolean
        Public Property SliderSize As Size
        Public Property Style As Theme
        Public Property ThemeName As String = ""
        Public Property TimerInterval As Integer

    End Class

End Namespace
