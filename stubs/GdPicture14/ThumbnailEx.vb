' Stand-in for GdPicture14's ThumbnailEx and BookmarksTree controls, which can't be had here.
' ThumbnailEx is a UserControl that lists thumbnails in a column, selects one on a click and
' moves one when it is dragged onto another place. BookmarksTree lists no bookmarks: a PDF's
' outline is not read here.
Namespace GdPicture14

    Public Class ThumbnailEx
        Inherits UserControl

        Public Event ItemMoved(ByVal SrcIdx As Integer, ByVal DstIdx As Integer)
        Public Event ItemSelectionChanged(ByVal Idx As Integer, ByVal Selected As Boolean)

        Private Class Item
            Public Bitmap As Bitmap
            Public Text As String = ""
            Public Tag As String = ""
            Public Selected As Boolean
        End Class

        Private ReadOnly mItems As New List(Of Item)
        Private mItemFont As Font
        Private mDragIdx As Integer = -1
        Private mDownPoint As Point

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            AutoScroll = True
        End Sub

#Region "Settings the program sets"
        ''' <summary>
        ''' In this stub, only AllowMoveItems, ShowText, SelectedThumbnailBackColor,
        ''' ThumbnailBackColor, ThumbnailBorder, ThumbnailForeColor and the height of
        ''' ThumbnailSpacing are ever read. The rest, such as MultiSelect, CheckBoxes, HotTracking,
        ''' RotateExif and the text margins and alignments, are only stored and change neither
        ''' layout nor behaviour here, whereas GdPicture's own control acts on them.
        ''' </summary>
        Public Property AllowDropFiles As Boolean
        Public Property AllowMoveItems As Boolean = True
        Public Property CheckBoxes As Boolean
        Public Property CheckBoxesMarginLeft As Integer
        Public Property CheckBoxesMarginTop As Integer
        Public Property DisplayAnnotations As Boolean
        Public Property HorizontalTextAlignment As TextAlignment
        Public Property VerticalTextAlignment As TextAlignment
        Public Property HotTracking As Boolean
        Public Property LockGdViewerEvents As Boolean
        Public Property MultiSelect As Boolean
        Public Property OwnDrop As Boolean
        Public Property PauseThumbsLoading As Boolean
        Public Property PdfIncreaseTextContrast As Boolean
        Public Property PreloadAllItems As Boolean
        Public Property RotateExif As Boolean
        Public Property SelectedThumbnailBackColor As Color = Color.LightBlue
        Public Property ShowText As Boolean = True
        Public Property TextMarginLeft As Integer
        Public Property TextMarginTop As Integer
        Public Property ThumbnailAlignment As ThumbnailAlignment
        Public Property ThumbnailBackColor As Color = Color.Gray
        Public Property ThumbnailBorder As Boolean = True
        Public Property ThumbnailForeColor As Color = Color.Black
        Public Property ThumbnailSpacing As Size

        Private mThumbSize As New Size(64, 64)
        Public Property ThumbnailSize As Size
            Get
                Return mThumbSize
            End Get
            Set(value As Size)
                mThumbSize = value
                UpdateLayout()
            End Set
        End Property
#End Region

#Region "Items"
        Public ReadOnly Property ItemCount As Integer
            Get
                Return mItems.Count
            End Get
        End Property

        Public Function AddItemFromFile(ByVal path As String) As Boolean
            mItems.Add(New Item With {.Bitmap = ImageStore.LoadFile(path)})
            UpdateLayout()
            Return True
        End Function

        Public Sub SetItemBitmap(ByVal idx As Integer, ByVal bmp As Bitmap)
            If Not Valid(idx) OrElse bmp Is Nothing Then Return
            If mItems(idx).Bitmap IsNot Nothing Then mItems(idx).Bitmap.Dispose()
            mItems(idx).Bitmap = ImageStore.Copy32(bmp)
            Invalidate()
        End Sub

        Public Sub SetItemText(ByVal idx As Integer, ByVal text As String)
            If Valid(idx) Then mItems(idx).Text = text : Invalidate()
        End Sub

        Public Sub SetItemTag(ByVal idx As Integer, ByVal tag As String)
            If Valid(idx) Then mItems(idx).Tag = tag
        End Sub

        Public Sub SetItemsFont(ByVal fontName As String, ByVal fontSize As Single, ByVal style As FontStyle)
            mItemFont = New Font(fontName, Math.Max(1.0F, fontSize), style)
            UpdateLayout()
        End Sub

        Public Function GetItemSelectState(ByVal idx As Integer) As Boolean
            Return Valid(idx) AndAlso mItems(idx).Selected
        End Function

        ''' <summary>Selects one item (the others are deselected) and raises ItemSelectionChanged.</summary>
        Public Sub SelectItem(ByVal idx As Integer)
            If Not Valid(idx) Then Return
            For i As Integer = 0 To mItems.Count - 1
                If i <> idx AndAlso mItems(i).Selected Then
                    mItems(i).Selected = False
                    RaiseEvent ItemSelectionChanged(i, False)
                End If
            Next
            mItems(idx).Selected = True
            Invalidate()
            RaiseEvent ItemSelectionChanged(idx, True)
        End Sub

        Public Sub RemoveItem(ByVal idx As Integer)
            If Not Valid(idx) Then Return
            If mItems(idx).Bitmap IsNot Nothing Then mItems(idx).Bitmap.Dispose()
            mItems.RemoveAt(idx)
            UpdateLayout()
        End Sub

        ''' <summary>Moves an item without raising ItemMoved; the program calls this itself.</summary>
        Public Sub MoveItem(ByVal srcIdx As Integer, ByVal dstIdx As Integer)
            If Not Valid(srcIdx) OrElse Not Valid(dstIdx) OrElse srcIdx = dstIdx Then Return
            Dim it As Item = mItems(srcIdx)
            mItems.RemoveAt(srcIdx)
            mItems.Insert(dstIdx, it)
            Invalidate()
        End Sub

        Public Sub ClearAllItems()
            For Each it As Item In mItems
                If it.Bitmap IsNot Nothing Then it.Bitmap.Dispose()
            Next
            mItems.Clear()
            UpdateLayout()
        End Sub

        Public Sub EnsureVisibleItem(ByVal idx As Integer)
            If Not Valid(idx) Then Return
            Dim r As Rectangle = ItemRect(idx)
            If r.Top < 0 OrElse r.Bottom > ClientSize.Height Then AutoScrollPosition = New Point(0, idx * CellHeight())
            Invalidate()
        End Sub

        Private Function Valid(ByVal idx As Integer) As Boolean
            Return idx >= 0 AndAlso idx < mItems.Count
        End Function
#End Region

#Region "Layout, mouse and painting"
        Private Function TextHeight() As Integer
            Return If(ShowText, (If(mItemFont, Font)).Height + 2, 0)
        End Function

        Private Function CellHeight() As Integer
            Return mThumbSize.Height + TextHeight() + Math.Max(4, ThumbnailSpacing.Height)
        End Function

        Private Sub UpdateLayout()
            AutoScrollMinSize = New Size(mThumbSize.Width + 4, mItems.Count * CellHeight())
            Invalidate()
        End Sub

        Private Function ItemRect(ByVal idx As Integer) As Rectangle
            Dim x As Integer = Math.Max(0, (ClientSize.Width - mThumbSize.Width) \ 2)
            Return New Rectangle(x, idx * CellHeight() + AutoScrollPosition.Y + 2, mThumbSize.Width, mThumbSize.Height + TextHeight())
        End Function

        Private Function IndexAt(ByVal p As Point) As Integer
            Dim idx As Integer = (p.Y - AutoScrollPosition.Y) \ Math.Max(1, CellHeight())
            Return If(Valid(idx), idx, -1)
        End Function

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            mDownPoint = e.Location
            mDragIdx = If(e.Button = MouseButtons.Left, IndexAt(e.Location), -1)
            If mDragIdx >= 0 Then SelectItem(mDragIdx)
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            If mDragIdx >= 0 AndAlso AllowMoveItems AndAlso Math.Abs(e.Y - mDownPoint.Y) > 5 Then
                Dim dst As Integer = IndexAt(e.Location)
                If dst < 0 Then dst = If(e.Y < 0, 0, mItems.Count - 1)
                If dst <> mDragIdx Then
                    MoveItem(mDragIdx, dst)
                    RaiseEvent ItemMoved(mDragIdx, dst)
                End If
            End If
            mDragIdx = -1
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.Clear(BackColor)
            Dim f As Font = If(mItemFont, Font)
            For i As Integer = 0 To mItems.Count - 1
                Dim r As Rectangle = ItemRect(i)
                If r.Bottom < 0 OrElse r.Top > ClientSize.Height Then Continue For
                Dim it As Item = mItems(i)
                Dim thumb As New Rectangle(r.X, r.Y, mThumbSize.Width, mThumbSize.Height)
                Using b As New SolidBrush(If(it.Selected, SelectedThumbnailBackColor, ThumbnailBackColor))
                    e.Graphics.FillRectangle(b, r)
                End Using
                If it.Bitmap IsNot Nothing Then
                    Dim s As Double = Math.Min(thumb.Width / it.Bitmap.Width, thumb.Height / it.Bitmap.Height)
                    Dim w As Integer = CInt(it.Bitmap.Width * s), h As Integer = CInt(it.Bitmap.Height * s)
                    e.Graphics.DrawImage(it.Bitmap, thumb.X + (thumb.Width - w) \ 2, thumb.Y + (thumb.Height - h) \ 2, w, h)
                End If
                If ShowText Then
                    Using b As New SolidBrush(ThumbnailForeColor), sf As New StringFormat With {.Alignment = StringAlignment.Center}
                        e.Graphics.DrawString(it.Text, f, b, New RectangleF(r.X, thumb.Bottom, r.Width, TextHeight()), sf)
                    End Using
                End If
                If ThumbnailBorder Then e.Graphics.DrawRectangle(Pens.Black, r.X, r.Y, r.Width - 1, r.Height - 1)
            Next
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub OnScroll(ByVal se As ScrollEventArgs)
            Invalidate()
            MyBase.OnScroll(se)
        End Sub
#End Region

    End Class

    Public Class BookmarksTree
        Inherits UserControl

        Public Property GdViewer As GdViewer
        Public Property FontName As String = "Arial"
        Public Property FontSize As Single = 9
        Public Property ItemHeight As Integer = 20
        Public Property DisableZoomDestination As Boolean
    End Class

End Namespace
