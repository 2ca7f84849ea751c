' Stand-in for the Syncfusion Windows Forms tab control, which can't be had here: a Control whose
' TabPageAdv children are its pages, with a drawn tab strip that switches pages when clicked.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Syncfusion.Windows.Forms.Tools

    ''' <summary>A page of a TabControlAdv: a Panel whose Text is the tab's caption.</summary>
    Public Class TabPageAdv
        Inherits Panel

        Private mTabForeColor As Color = SystemColors.ControlText

        ''' <summary>
        ''' Image, ImageSize, ShowCloseButton and ThemesEnabled are only stored, because the tab
        ''' strip here draws captions alone. In Syncfusion's TabControlAdv, a page's Image is drawn
        ''' on its tab and ShowCloseButton puts a close button there.
        ''' </summary>
        Public Property Image As Image
        Public Property ImageSize As Size = New Size(16, 16)
        Public Property ShowCloseButton As Boolean
        Public Property ThemesEnabled As Boolean

        Public Property TabForeColor As Color
            Get
                Return mTabForeColor
            End Get
            Set(value As Color)
                mTabForeColor = value
                If Parent IsNot Nothing Then Parent.Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            If Parent IsNot Nothing Then Parent.Invalidate()
        End Sub

    End Class

    ''' <summary>The pages of a TabControlAdv, in the order they were added.</summary>
    Public Class TabPageAdvCollection
        Private ReadOnly mOwner As TabControlAdv

        Friend Sub New(owner As TabControlAdv)
            mOwner = owner
        End Sub

        Friend Function ToList() As List(Of TabPageAdv)
            Dim pages As New List(Of TabPageAdv)
            For Each c As Control In mOwner.Controls
                If TypeOf c Is TabPageAdv Then pages.Add(DirectCast(c, TabPageAdv))
            Next
            Return pages
        End Function

        Default Public ReadOnly Property Item(index As Integer) As TabPageAdv
            Get
                Return ToList()(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return ToList().Count
            End Get
        End Property

        Public Sub Add(page As TabPageAdv)
            mOwner.Controls.Add(page)
        End Sub
    End Class

    Public Class TabControlAdv
        Inherits Control
        Implements ISupportInitialize

        Private Const StripHeight As Integer = 25
        Private ReadOnly mPages As TabPageAdvCollection
        Private mSelected As Integer = -1
        Private mActiveTabColor As Color = SystemColors.Window
        Private mTabRects As New List(Of Rectangle)

        Public Event SelectedIndexChanged As EventHandler

        Public Sub New()
            MyBase.New()
            mPages = New TabPageAdvCollection(Me)
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or
                     ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public ReadOnly Property TabPages As TabPageAdvCollection
            Get
                Return mPages
            End Get
        End Property

        Public Property BeforeTouchSize As Size

        Public Property ActiveTabColor As Color
            Get
                Return mActiveTabColor
            End Get
            Set(value As Color)
                mActiveTabColor = value
                Invalidate()
            End Set
        End Property

        Public Property SelectedIndex As Integer
            Get
                Return mSelected
            End Get
            Set(value As Integer)
                If value < -1 OrElse value >= mPages.Count Then Exit Property
                If value = mSelected Then Exit Property
                mSelected = value
                ShowSelected()
                RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ShowSelected()
        End Sub

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            ' The first page added becomes the selected one, without an event, as in a TabControl.
            If TypeOf e.Control Is TabPageAdv AndAlso mSelected = -1 Then mSelected = 0
            ShowSelected()
        End Sub

        Protected Overrides Sub OnControlRemoved(e As ControlEventArgs)
            MyBase.OnControlRemoved(e)
            If mSelected >= mPages.Count Then mSelected = mPages.Count - 1
            ShowSelected()
        End Sub

        Private Sub ShowSelected()
            Dim pages As List(Of TabPageAdv) = mPages.ToList()
            For i As Integer = 0 To pages.Count - 1
                pages(i).Visible = (i = mSelected)
            Next
            PerformLayout()
            Invalidate()
        End Sub

        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            Dim r As New Rectangle(1, StripHeight, Math.Max(0, Width - 3), Math.Max(0, Height - StripHeight - 2))
            For Each p As TabPageAdv In mPages.ToList()
                p.Bounds = r
            Next
        End Sub

        Private Sub MeasureTabs(g As Graphics)
            mTabRects.Clear()
            Dim x As Integer = 1
            For Each p As TabPageAdv In mPages.ToList()
                Dim w As Integer = TextRenderer.MeasureText(g, p.Text, Font).Width + 16
                mTabRects.Add(New Rectangle(x, 2, w, StripHeight - 2))
                x += w
            Next
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            MeasureTabs(g)
            Dim pages As List(Of TabPageAdv) = mPages.ToList()
            Using border As New Pen(SystemColors.ControlDark)
                g.DrawRectangle(border, 0, StripHeight - 1, Width - 2, Height - StripHeight)
                For i As Integer = 0 To pages.Count - 1
                    Dim r As Rectangle = mTabRects(i)
                    Dim fill As Color = If(i = mSelected, mActiveTabColor, SystemColors.Control)
                    Using b As New SolidBrush(fill)
                        g.FillRectangle(b, r)
                    End Using
                    g.DrawRectangle(border, r)
                    Dim fore As Color = If(Enabled, pages(i).TabForeColor, SystemColors.GrayText)
                    TextRenderer.DrawText(g, pages(i).Text, Font, r, fore,
                                          TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine)
                Next
            End Using
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button <> MouseButtons.Left Then Exit Sub
            If mTabRects.Count <> mPages.Count Then
                Using g As Graphics = CreateGraphics()
                    MeasureTabs(g)
                End Using
            End If
            For i As Integer = 0 To mTabRects.Count - 1
                If mTabRects(i).Contains(e.Location) Then
                    SelectedIndex = i
                    Exit For
                End If
            Next
        End Sub

    End Class

End Namespace
