' Stand-in for the Syncfusion Windows Forms colour picker button, which can't be had here: a Button
' that opens the standard ColorDialog and raises ColorSelected with the colour chosen.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Syncfusion.Windows.Forms

    Public Enum ColorUIGroups
        CustomColors = 1
        UserColors = 2
    End Enum

    ''' <summary>Settings of the colour chooser the button opens.</summary>
    Public Class ColorUIControl
        Public Property UserColorsStretchOnResize As Boolean
        Public Property UserTabName As String = ""
    End Class

    Public Class ColorPickerButton
        Inherits Button

        Public Event ColorSelected As EventHandler

        Private ReadOnly mColorUI As New ColorUIControl

        Public Property SelectedColor As Color = Color.Black
        Public Property ColorGroups As ColorUIGroups = ColorUIGroups.CustomColors
        Public Property ColorUISize As Size
        Public Property BeforeTouchSize As Size
        Public Property IsBackStageButton As Boolean

        Public ReadOnly Property ColorUI As ColorUIControl
            Get
                Return mColorUI
            End Get
        End Property

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            Using dlg As New ColorDialog
                dlg.Color = SelectedColor
                dlg.FullOpen = True
                If dlg.ShowDialog(FindForm()) = DialogResult.OK Then
                    SelectedColor = dlg.Color
                    RaiseEvent ColorSelected(Me, EventArgs.Empty)
                End If
            End Using
        End Sub

    End Class

End Namespace
