' Stand-in for the Syncfusion Windows Forms flow layout manager, which can't be had here: a component
' that lays the visible children of its container out in rows, each row centred.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Syncfusion.Windows.Forms.Tools

    Public Enum FlowAlignment
        Center
    End Enum

    Public Class FlowLayout
        Inherits Component
        Implements ISupportInitialize

        Private mContainer As Control
        Private mInit As Boolean
        Private mBusy As Boolean

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property Alignment As FlowAlignment = FlowAlignment.Center

        ' Gap between controls and between rows, in pixels.
        Private Const HGap As Integer = 4
        ''' <summary>
        ''' Both gaps are fixed at 4 pixels in this stub, while Syncfusion's FlowLayout lets them be
        ''' set through its HGap and VGap properties.
        ''' </summary>
        Private Const VGap As Integer = 4

        Public Property ContainerControl As Control
            Get
                Return mContainer
            End Get
            Set(value As Control)
                If mContainer IsNot Nothing Then RemoveHandler mContainer.Layout, AddressOf ContainerLayout
                mContainer = value
                If mContainer IsNot Nothing Then
                    AddHandler mContainer.Layout, AddressOf ContainerLayout
                    If Not mInit Then mContainer.PerformLayout()
                End If
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            mInit = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            mInit = False
            If mContainer IsNot Nothing Then mContainer.PerformLayout()
        End Sub

        Private Sub ContainerLayout(sender As Object, e As LayoutEventArgs)
            If mInit OrElse mBusy Then Exit Sub
            mBusy = True
            Try
                DoLayout()
            Finally
                mBusy = False
            End Try
        End Sub

        Private Sub DoLayout()
            Dim area As Rectangle = mContainer.DisplayRectangle
            Dim row As New List(Of Control)
            Dim rowWidth As Integer = 0
            Dim rowHeight As Integer = 0
            Dim y As Integer = area.Top
            ' Children go left to right in the order they were added.
            For Each c As Control In mContainer.Controls
                If Not c.Visible Then Continue For
                If row.Count > 0 AndAlso rowWidth + HGap + c.Width > area.Width Then
                    PlaceRow(row, rowWidth, y, area)
                    y += rowHeight + VGap
                    row.Clear()
                    rowWidth = 0
                    rowHeight = 0
                End If
                If row.Count > 0 Then rowWidth += HGap
                rowWidth += c.Width
                rowHeight = Math.Max(rowHeight, c.Height)
                row.Add(c)
            Next
            If row.Count > 0 Then PlaceRow(row, rowWidth, y, area)
        End Sub

        Private Sub PlaceRow(row As List(Of Control), rowWidth As Integer, y As Integer, area As Rectangle)
            Dim x As Integer = area.Left + Math.Max(0, (area.Width - rowWidth) \ 2)
            For Each c As Control In row
                c.Location = New Point(x, y)
                x += c.Width + HGap
            Next
        End Sub

    End Class

End Namespace
