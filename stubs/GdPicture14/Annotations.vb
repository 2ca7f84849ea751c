' Stand-in for GdPicture14's annotation classes and AnnotationManager, which can't be had here.
' Annotations are kept in inches on the page, drawn with System.Drawing, and saved to and loaded
' from the annotation files the program names in an XML format of this stand-in's own.
Imports System.Drawing.Drawing2D
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Xml.Linq
Imports GdPicture14.Annotations

Namespace GdPicture14.Annotations

    ''' <summary>One mark on the page. Left, Top, Width and Height are in inches from the page's top-left corner.</summary>
    Public MustInherit Class Annotation

        ''' <summary>
        ''' The program uses two sets of names; the short ones name the same kinds as the longer
        ''' ones. This stand-in has one kind of stamp, an image placed on the page, so RubberStamp
        ''' and EmbeddedImage are the same kind. Comment, FreeEllipse and FreeRectangle are kinds
        ''' the program only names; nothing here creates them.
        ''' </summary>
        Public Enum GdPictureAnnotationType
            AnnotationTypeRectangle = 1
            AnnotationTypeEllipse = 2
            AnnotationTypeLine = 3
            AnnotationTypeLineArrow = 4
            AnnotationTypeConnectedLines = 5
            AnnotationTypeRectangleHighlighter = 6
            AnnotationTypeEmbeddedImage = 7
            AnnotationTypeText = 8
            AnnotationTypeStickyNote = 9
            AnnotationTypeFreeHand = 10
            AnnotationTypeFreeHandHighlighter = 11
            AnnotationTypeLink = 12
            ''' <summary>
            ''' A GdPicture rubber stamp is its own kind that draws text in a framed box, but in
            ''' this stub it shares the embedded image's value, so a stamp is only ever an image
            ''' here.
            ''' </summary>
            AnnotationTypeRubberStamp = AnnotationTypeEmbeddedImage
            AnnotationRectangle = AnnotationTypeRectangle
            AnnotationEllipse = AnnotationTypeEllipse
            AnnotationLine = AnnotationTypeLine
            AnnotationLineArrow = AnnotationTypeLineArrow
            AnnotationArrow = AnnotationTypeLineArrow
            AnnotationRectangleHighlighter = AnnotationTypeRectangleHighlighter
            AnnotationText = AnnotationTypeText
            AnnotationStickyNote = AnnotationTypeStickyNote
            AnnotationFreeHand = AnnotationTypeFreeHand
            AnnotationHighlighter = AnnotationTypeFreeHandHighlighter
            AnnotationLink = AnnotationTypeLink
            AnnotationComment = 20
            AnnotationFreeEllipse = 21
            AnnotationFreeRectangle = 22
        End Enum

        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single
        Public Property Opacity As Single = 1
        Public Property StrokeColor As Color = Color.Black
        Public Property BorderWidth As Single = 0.02F
        Public Property CanRotate As Boolean = True
        Public Property CanSelect As Boolean = True
        Public Property CanMove As Boolean = True
        Public Property CanResize As Boolean = True
        Public Property Tag As String = ""
        Public Property ClientTag As String = ""

        Private mSelected As Boolean
        Public ReadOnly Property Selected As Boolean
            Get
                Return mSelected
            End Get
        End Property
        Friend Sub SetSelected(ByVal value As Boolean)
            mSelected = value
        End Sub

        Public MustOverride Function GetAnnotationType() As GdPictureAnnotationType

        ''' <summary>Draws on g, whose units are page pixels at rx by ry pixels per inch.</summary>
        Friend MustOverride Sub Draw(ByVal g As Graphics, ByVal rx As Single, ByVal ry As Single)

        ''' <summary>The text a double click edits, or Nothing when the kind holds none.</summary>
        Friend Overridable Property EditableText As String
            Get
                Return Nothing
            End Get
            Set(value As String)
            End Set
        End Property

        Friend Function PixelBounds(ByVal rx As Single, ByVal ry As Single) As RectangleF
            Dim x1 As Single = Left * rx, y1 As Single = Top * ry, x2 As Single = (Left + Width) * rx, y2 As Single = (Top + Height) * ry
            Return RectangleF.FromLTRB(Math.Min(x1, x2), Math.Min(y1, y2), Math.Max(x1, x2), Math.Max(y1, y2))
        End Function

        Friend Function Faded(ByVal c As Color) As Color
            Return Color.FromArgb(CInt(Math.Max(0, Math.Min(1, Opacity)) * c.A), c)
        End Function

        Friend Function BorderPen(ByVal rx As Single) As Pen
            Dim p As New Pen(Faded(StrokeColor), Math.Max(1.0F, BorderWidth * rx))
            p.LineJoin = LineJoin.Round
            p.StartCap = LineCap.Round
            p.EndCap = LineCap.Round
            Return p
        End Function

        Friend Shared Function MakeFont(ByVal name As String, ByVal sizePt As Single, ByVal style As FontStyle, ByVal ry As Single) As Font
            Return New Font(If(String.IsNullOrEmpty(name), "Arial", name), Math.Max(1.0F, sizePt / 72.0F * ry), style, GraphicsUnit.Pixel)
        End Function

        ' Extra data the XML keeps beside the plain properties.
        Friend Overridable Sub WriteExtra(ByVal e As XElement)
        End Sub
        Friend Overridable Sub ReadExtra(ByVal e As XElement)
        End Sub
    End Class

    Public Class AnnotationRectangle
        Inherits Annotation
        Public Property Fill As Boolean
        Public Property Border As Boolean = True
        Public Property FillColor As Color = Color.Empty
        Public Property RadiusFactor As Single

        Public Overrides Function GetAnnotationType() As GdPictureAnnotationType
            Return GdPictureAnnotationType.AnnotationTypeRectangle
        End Function

        Friend Overrides Sub Draw(ByVal g As Graphics, ByVal rx As Single, ByVal ry As Single)
            Dim r As RectangleF = PixelBounds(rx, ry)
            Using path As New GraphicsPath
                Dim d As Single = Math.Min(r.Width, r.Height) * Math.Max(0, Math.Min(1, RadiusFactor))
                If d >= 2 Then
                    path.AddArc(r.X, r.Y, d, d, 180, 90)
                    path.AddArc(r.Right - d, r.Y, d, d, 270, 90)
                    path.AddArc(r.Right - d, r.Bottom - d, d, d, 0, 90)
                    path.AddArc(r.X, r.Bottom - d, d, d, 90, 90)
                    path.CloseFigure()
                Else
                    path.AddRectangle(r)
                End If
                If Fill AndAlso Not FillColor.IsEmpty Then
                    Using b As New SolidBrush(Faded(FillColor)) : g.FillPath(b, path) : End Using
                End If
                If Border Then
                    Using p As Pen = BorderPen(rx) : g.DrawPath(p, path) : End Using
                End If
            End Using
        End Sub
    End Class

    Public Class AnnotationEllipse
        Inherits Annotation
        Public Property Fill As Boolean
        Public Property Border As Boolean = True
        Public Property FillColor As Color = Color.Empty

        Public Overrides Function GetAnnotationType() As GdPictureAnnotationType
            Return GdPictureAnnotationType.AnnotationTypeEllipse
        End Function

        Friend Overrides Sub Draw(ByVal g As Graphics, ByVal rx As Single, ByVal ry As Single)
            Dim r As RectangleF = PixelBounds(rx, ry)
            If Fill AndAlso Not FillColor.IsEmpty Then
                Using b As New SolidBrush(Faded(FillColor)) : g.FillEllipse(b, r) : End Using
            End If
            If Border Then
                Using p As Pen = BorderPen(rx) : g.DrawEllipse(p, r) : End Using
            End If
        End Sub
    End Class

    Public Class AnnotationRectangleHighlighter
        Inherits Annotation
        Public Property FillColor As Color = Color.Yellow

        Public Overrides Function GetAnnotationType() As GdPictureAnnotationType
            Return GdPictureAnnotationType.AnnotationTypeRectangleHighlighter
        End Function

        Friend Overrides Sub Draw(ByVal g As Graphics, ByVal rx As Single, ByVal ry As Single)
            Using b As New SolidBrush(Color.FromArgb(110, FillColor)) : g.FillRectangle(b, PixelBounds(rx, ry)) : End Using
        End Sub
    End Class

    ''' <summary>A line from (Left, Top) to (Left + Width, Top + Height); Width and Height may be negative.</summary>
    Public Class AnnotationLine
        Inherits Annotation

        Public Overrides Function GetAnnotationType() As GdPictureAnnotationType
            Return GdPictureAnnotationType.AnnotationTypeLine
        End Function

        Friend Overrides Sub Draw(ByVal g As Graphics, ByVal rx As Single, ByVal ry As Single)
            Using p As Pen = BorderPen(rx)
                g.DrawLine(p, Left * rx, Top * ry, (Left + Width) * rx, (Top + Height) * ry)
            End Using
        End Sub
    End Class

    Public Class AnnotationLineArrow
        Inherits AnnotationLine
        Public Property ArrowWidth As Single = 0.15F
        Public Property ArrowHeight As Single = 0.15F
        Public Property ArrowFilled As Boolean = True

        Public Overrides Function GetAnnotationType() As GdPictureAnnotationType
            Return GdPictureAnnotationType.AnnotationTypeLineArrow
        End Function

        Friend Overrides Sub Draw(ByVal g As Graphics, ByVal rx As Single, ByVal ry As Single)
            MyBase.Draw(g, rx, ry)
            Dim ex As Single = (Left + Width) * rx, ey As Single = (Top + Height) * ry
            Dim len As Double = Math.Sqrt((Width * rx) ^ 2 + (Height * ry) ^ 2)
            If len < 1 Then Return
            Dim ux As Double = Width * rx / len, uy As Double = Height * ry / len
            ' The head is measured in line widths, as the program's arrow sizes (1 to 20) mean it.
            Dim h As Double = ArrowHeight * BorderWidth * rx, w As Double = ArrowWidth * BorderWidth * rx / 2
            Dim pts As PointF() = {New PointF(ex, ey),
                New PointF(CSng(ex - ux * h - uy * w), CSng(ey - uy * h + ux * w)),
                New PointF(CSng(ex - ux * h + uy * w), CSng(ey - uy * h - ux * w))}
            If ArrowFilled Then
                Using b As New SolidBrush(Faded(StrokeColor)) : g.FillPolygon(b, pts) : End Using
            Else
                Using p As Pen = BorderPen(rx) : g.DrawLines(p, {pts(1), pts(0), pts(2)}) : End Using
            End If
        End Sub
    End Class

    ''' <summary>A pen stroke. Its points are kept as fractions of the bounding box, so moving and resizing need only the box.</summary>
    Public Class AnnotationFreeHand
        Inherits Annotation
        Friend Points As New List(Of PointF)

        Public Overrides Function GetAnnotationType() As GdPictureAnnotationType
            Return GdPictureAnnotationType.AnnotationTypeFreeHand
        End Function

        Friend Sub SetPointsInches(ByVal inches As List(Of PointF))
            Dim x1 As Single = inches.Min(Function(p) p.X), y1 As Single = inches.Min(Function(p) p.Y)
            Dim x2 As Single = inches.Max(Function(p) p.X), y2 As Single = inches.Max(Function(p) p.Y)
            Left = x1 : Top = y1 : Width = Math.Max(0.001F, x2 - x1) : Height = Math.Max(0.001F, y2 - y1)
            Points = inches.Select(Function(p) New PointF((p.X - x1) / Width, (p.Y - y1) / Height)).ToList()
        End Sub

        Friend Function PixelPoints(ByVal rx As Single, ByVal ry As Single) As PointF()
            Return Points.Select(Function(p) New PointF((Left + p.X * Width) * rx, (Top + p.Y * Height) * ry)).ToArray()
        End Function

        Friend Overridable Function DrawColor() As Color
            Return Faded(StrokeColor)
        End Function

        Friend Overrides Sub Draw(ByVal g As Graphics, ByVal rx As Single, ByVal ry As Single)
            Dim pts As PointF() = PixelPoints(rx, ry)
            If pts.Length < 2 Then Return
            Using p As Pen = BorderPen(rx)
                p.Color = DrawColor()
                g.DrawLines(p, pts)
            End Using
        End Sub

        Friend Overrides Sub WriteExtra(ByVal e As XElement)
            e.Add(New XElement("Points", String.Join(";", Points.Select(Function(p) p.X.ToString("R", CultureInfo.InvariantCulture) & "," & p.Y.ToString("R", CultureInfo.InvariantCulture)))))
        End Sub

        Friend Overrides Sub ReadExtra(ByVal e As XElement)
            Points.Clear()
            Dim s As String = CStr(e.Element("Points"))
            If String.IsNullOrEmpty(s) Then Return
            For Each pair As String In s.Split(";"c)
                Dim xy As String() = pair.Split(","c)
                If xy.Length = 2 Then Points.Add(New PointF(Single.Parse(xy(0), CultureInfo.InvariantCulture), Single.Parse(xy(1), CultureInfo.InvariantCulture)))
            Next
        End Sub
    End Class

    Public Class AnnotationFreeHandHighlighter
        Inherits AnnotationFreeHand

        Public Overrides Function GetAnnotationType() As GdPictureAnnotationType
            Return GdPictureAnnotationType.AnnotationTypeFreeHandHighlighter
        End Function

        Friend Overrides Function DrawColor() As Color
            Return Color.FromArgb(110, StrokeColor)
        End Function
    End Class

    Public Class AnnotationConnectedLines
        Inherits AnnotationFreeHand

        Public Overrides Function GetAnnotationType() As GdPictureAnnotationType
            Return GdPictureAnnotationType.AnnotationTypeConnectedLines
        End Function
    End Class

    Public Class AnnotationText
        Inherits Annotation
        Public Property Text As String = ""
        Public Property FontName As String = "Arial"
        Public Property FontSize As Single = 12
        Public Property FontStyle As FontStyle = FontStyle.Regular
        Public Property ForeColor As Color = Color.Black
        Public Property FillColor As Color = Color.Empty
        Public Property Border As Boolean

        Public Overrides Function GetAnnotationType() As GdPictureAnnotationType
            Return GdPictureAnnotationType.AnnotationTypeText
        End Function

        Friend Overrides Property EditableText As String
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Friend Overrides Sub Draw(ByVal g As Graphics, ByVal rx As Single, ByVal ry As Single)
            Dim r As RectangleF = PixelBounds(rx, ry)
            If Not FillColor.IsEmpty Then
                Using b As New SolidBrush(Faded(FillColor)) : g.FillRectangle(b, r) : End Using
            End If
            If Border Then
                Using p As Pen = BorderPen(rx) : g.DrawRectangle(p, r.X, r.Y, r.Width, r.Height) : End Using
            End If
            Using f As Font = MakeFont(FontName, FontSize, FontStyle, ry), b As New SolidBrush(Faded(ForeColor))
                g.DrawString(Text, f, b, r)
            End Using
        End Sub
    End Class

    Public Class AnnotationStickyNote
        Inherits Annotation
        Public Property Text As String = ""
        Public Property FontName As String = "Arial"
        Public Property FontSize As Single = 12
        Public Property FontStyle As FontStyle = FontStyle.Regular
        Public Property ForeColor As Color = Color.Black
        Public Property FillColor As Color = Color.FromArgb(255, 255, 247, 153)

        Public Overrides Function GetAnnotationType() As GdPictureAnnotationType
            Return GdPictureAnnotationType.AnnotationTypeStickyNote
        End Function

        Friend Overrides Property EditableText As String
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Friend Overrides Sub Draw(ByVal g As Graphics, ByVal rx As Single, ByVal ry As Single)
            Dim r As RectangleF = PixelBounds(rx, ry)
            Using b As New SolidBrush(Faded(FillColor)) : g.FillRectangle(b, r) : End Using
            Using p As New Pen(Color.FromArgb(180, 160, 60)) : g.DrawRectangle(p, r.X, r.Y, r.Width, r.Height) : End Using
            Using f As Font = MakeFont(FontName, FontSize, FontStyle, ry), b As New SolidBrush(Faded(ForeColor))
                g.DrawString(Text, f, b, r)
            End Using
        End Sub
    End Class

    Public Class AnnotationLink
        Inherits Annotation
        Public Property Text As String = ""
        Public Property Link As String = ""
        Public Property ForeColor As Color = Color.Blue
        Public Property FontName As String = "Arial"
        Public Property FontSize As Single = 12
        Public Property FontStyle As FontStyle = FontStyle.Underline

        Public Overrides Function GetAnnotationType() As GdPictureAnnotationType
            Return GdPictureAnnotationType.AnnotationTypeLink
        End Function

        Friend Overrides Property EditableText As String
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Friend Overrides Sub Draw(ByVal g As Graphics, ByVal rx As Single, ByVal ry As Single)
            Using f As Font = MakeFont(FontName, FontSize, FontStyle, ry), b As New SolidBrush(Faded(ForeColor))
                g.DrawString(If(Text = "", Link, Text), f, b, PixelBounds(rx, ry))
            End Using
        End Sub
    End Class

    ''' <summary>An image placed on the page (a music symbol, a mark or a page link).</summary>
    Public Class AnnotationEmbeddedImage
        Inherits Annotation
        Friend Image As Bitmap

        Public Overrides Function GetAnnotationType() As GdPictureAnnotationType
            Return GdPictureAnnotationType.AnnotationTypeEmbeddedImage
        End Function

        Friend Overrides Sub Draw(ByVal g As Graphics, ByVal rx As Single, ByVal ry As Single)
            If Image Is Nothing Then Return
            Dim r As RectangleF = PixelBounds(rx, ry)
            If Opacity >= 1 Then
                g.DrawImage(Image, r)
            Else
                Using ia As New Imaging.ImageAttributes()
                    Dim cm As New Imaging.ColorMatrix() With {.Matrix33 = Math.Max(0, Opacity)}
                    ia.SetColorMatrix(cm)
                    g.DrawImage(Image, Rectangle.Round(r), 0, 0, Image.Width, Image.Height, GraphicsUnit.Pixel, ia)
                End Using
            End If
        End Sub

        Friend Overrides Sub WriteExtra(ByVal e As XElement)
            If Image Is Nothing Then Return
            Using ms As New MemoryStream
                Image.Save(ms, Imaging.ImageFormat.Png)
                e.Add(New XElement("ImageData", Convert.ToBase64String(ms.ToArray())))
            End Using
        End Sub

        Friend Overrides Sub ReadExtra(ByVal e As XElement)
            Dim s As String = CStr(e.Element("ImageData"))
            If String.IsNullOrEmpty(s) Then Return
            Using ms As New MemoryStream(Convert.FromBase64String(s)), img As Image = Drawing.Image.FromStream(ms)
                Image = ImageStore.Copy32(img)
            End Using
        End Sub
    End Class

End Namespace

Namespace GdPicture14

    ''' <summary>The stand-in's own annotation file format: an "Annotations" element holding one "Annotation" element per mark, each property a child element.</summary>
    Friend Module AnnotationXml
        Function ToXml(ByVal a As Annotation) As XElement
            Dim e As New XElement("Annotation", New XAttribute("type", a.GetType().Name))
            For Each p As PropertyInfo In a.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                If Not p.CanWrite OrElse p.GetSetMethod() Is Nothing OrElse p.GetIndexParameters().Length > 0 Then Continue For
                Dim v As Object = p.GetValue(a, Nothing)
                Dim s As String
                If TypeOf v Is Color Then
                    s = CType(v, Color).ToArgb().ToString(CultureInfo.InvariantCulture)
                ElseIf TypeOf v Is [Enum] Then
                    s = Convert.ToInt32(v).ToString(CultureInfo.InvariantCulture)
                ElseIf TypeOf v Is Single Then
                    s = CSng(v).ToString("R", CultureInfo.InvariantCulture)
                Else
                    s = Convert.ToString(v, CultureInfo.InvariantCulture)
                End If
                e.Add(New XElement(p.Name, s))
            Next
            a.WriteExtra(e)
            Return e
        End Function

        Function FromXml(ByVal e As XElement) As Annotation
            Dim t As Type = GetType(Annotation).Assembly.GetType("GdPicture14.Annotations." & CStr(e.Attribute("type")))
            If t Is Nothing OrElse Not GetType(Annotation).IsAssignableFrom(t) OrElse t.IsAbstract Then Return Nothing
            Dim a As Annotation = CType(Activator.CreateInstance(t), Annotation)
            For Each c As XElement In e.Elements()
                Dim p As PropertyInfo = t.GetProperty(c.Name.LocalName, BindingFlags.Public Or BindingFlags.Instance)
                If p Is Nothing OrElse p.GetSetMethod() Is Nothing Then Continue For
                Try
                    Dim s As String = c.Value
                    Dim v As Object
                    If p.PropertyType Is GetType(Color) Then
                        v = Color.FromArgb(Integer.Parse(s, CultureInfo.InvariantCulture))
                    ElseIf p.PropertyType.IsEnum Then
                        v = [Enum].ToObject(p.PropertyType, Integer.Parse(s, CultureInfo.InvariantCulture))
                    ElseIf p.PropertyType Is GetType(Single) Then
                        ' A pasted copy may carry a number written in the local culture.
                        Dim f As Single
                        If Not Single.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, f) Then f = Single.Parse(s, CultureInfo.CurrentCulture)
                        v = f
                    Else
                        v = Convert.ChangeType(s, p.PropertyType, CultureInfo.InvariantCulture)
                    End If
                    p.SetValue(a, v, Nothing)
                Catch ex As Exception
                End Try
            Next
            a.ReadExtra(e)
            Return a
        End Function

        Function SaveFile(ByVal list As List(Of Annotation), ByVal path As String) As GdPictureStatus
            Try
                Dim doc As New XElement("Annotations", New XAttribute("format", "GdPicture14-standin-1"))
                For Each a As Annotation In list
                    doc.Add(ToXml(a))
                Next
                doc.Save(ImageStore.FixPath(path))
                Return GdPictureStatus.OK
            Catch ex As Exception
                Return GdPictureStatus.GenericError
            End Try
        End Function

        Function LoadFile(ByVal path As String) As List(Of Annotation)
            Dim list As New List(Of Annotation)
            Dim doc As XElement = XElement.Load(ImageStore.FixPath(path))
            For Each e As XElement In doc.Elements("Annotation")
                Dim a As Annotation = FromXml(e)
                If a IsNot Nothing Then list.Add(a)
            Next
            Return list
        End Function
    End Module

    ''' <summary>Works on the annotations of the page a GdViewer shows.</summary>
    Public Class AnnotationManager
        Implements IDisposable
        Private mViewer As GdViewer

        Public Sub New()
        End Sub

        Friend Sub New(ByVal viewer As GdViewer)
            mViewer = viewer
        End Sub

        Public Function InitFromGdViewer(ByVal viewer As GdViewer) As GdPictureStatus
            mViewer = viewer
            Return If(viewer Is Nothing, GdPictureStatus.InvalidParameter, GdPictureStatus.OK)
        End Function

        Public Function SelectPage(ByVal page As Integer) As GdPictureStatus
            If mViewer Is Nothing OrElse page < 1 OrElse page > mViewer.PageCount Then Return GdPictureStatus.InvalidParameter
            If page <> mViewer.CurrentPage Then mViewer.DisplayPage(page)
            Return GdPictureStatus.OK
        End Function

        Public Function AddAnnotationFromXML(ByVal xml As String) As Annotation
            If mViewer Is Nothing Then Return Nothing
            Try
                Dim a As Annotation = AnnotationXml.FromXml(XElement.Parse(xml))
                If a IsNot Nothing Then mViewer.AddAnnotation(a)
                Return a
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Public Function GetAnnotationXML(ByVal annotationIdx As Integer) As String
            If mViewer Is Nothing Then Return ""
            Dim a As Annotation = mViewer.GetAnnotationFromIdx(annotationIdx)
            Return If(a Is Nothing, "", AnnotationXml.ToXml(a).ToString())
        End Function

        ''' <summary>Places a copy of a stored image on the page; position and size in inches.</summary>
        Public Function AddEmbeddedImageAnnot(ByVal imageId As Integer, ByVal left As Single, ByVal top As Single, ByVal width As Single, ByVal height As Single) As AnnotationEmbeddedImage
            Return AddEmbeddedImageAnnot(ImageStore.GetImage(imageId), left, top, width, height)
        End Function

        Public Function AddEmbeddedImageAnnot(ByVal image As Bitmap, ByVal left As Single, ByVal top As Single, ByVal width As Single, ByVal height As Single) As AnnotationEmbeddedImage
            If mViewer Is Nothing OrElse image Is Nothing Then Return Nothing
            Dim a As New AnnotationEmbeddedImage With {.Image = ImageStore.Copy32(image), .Left = left, .Top = top, .Width = width, .Height = height}
            mViewer.AddAnnotation(a)
            Return a
        End Function

        ''' <summary>Annotations here are always part of the page, so there is nothing left to commit.</summary>
        Public Function SaveAnnotationsToPage() As GdPictureStatus
            ' GdPicture stores the page's annotations into the document's own data on this call,
            ' but this stub stores nothing and only redraws the viewer, and it returns OK whenever
            ' a viewer is set.
            If mViewer Is Nothing Then Return GdPictureStatus.GenericError
            mViewer.Redraw()
            Return GdPictureStatus.OK
        End Function

        Public Function Close() As GdPictureStatus
            mViewer = Nothing
            Return GdPictureStatus.OK
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            mViewer = Nothing
        End Sub
    End Class

End Namespace
