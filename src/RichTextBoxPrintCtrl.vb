Imports System.Drawing.Printing

''' <summary>
''' The RichTextBox the chord sheets, lyrics and notes use, with Print for printing its text page
''' by page. Print draws the text itself with System.Drawing, each character in its own font and
''' colour, so no Windows message is needed.
''' </summary>
Public Class RichTextBoxPrintCtrl
    Inherits RichTextBox

    ' A stretch of one line in a single font and colour.
    Private Class TextRun
        Public Start As Integer
        Public Text As String
        Public Font As Font
        Public Color As Color
    End Class

    ' A piece of a printed line, ready to draw.
    Private Class TextPiece
        Public Text As String
        Public Font As Font
        Public Color As Color
        Public Width As Single
        Public Height As Single
    End Class

    ''' <summary>
    ''' Prints the characters from charFrom up to charTo inside the margins of e's page, wrapping
    ''' lines at the right margin and starting a new page at a form feed. Returns the index of the
    ''' first character not printed, or charTo when the rest fitted. For example, with 5000
    ''' characters and room for 2300 on the first page, Print(0, 5000, e) returns 2300.
    ''' </summary>
    Public Function Print(ByVal charFrom As Integer, ByVal charTo As Integer, ByVal e As PrintPageEventArgs) As Integer
        Dim txt As String = Text
        If charTo > txt.Length Then charTo = txt.Length
        If charFrom < 0 Then charFrom = 0
        If charFrom >= charTo Then Return charTo

        Dim g As Graphics = e.Graphics
        Dim area As Rectangle = e.MarginBounds
        Dim fmt As StringFormat = CType(StringFormat.GenericTypographic.Clone(), StringFormat)
        fmt.FormatFlags = fmt.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces Or StringFormatFlags.NoWrap

        Dim keepStart As Integer = SelectionStart
        Dim keepLength As Integer = SelectionLength
        Dim y As Single = area.Top
        Dim pos As Integer = charFrom
        Try
            While pos < charTo
                ' One paragraph: up to the next line feed or page break.
                Dim paraEnd As Integer = txt.IndexOfAny(New Char() {ControlChars.Lf, ControlChars.FormFeed}, pos)
                If paraEnd = -1 OrElse paraEnd > charTo Then paraEnd = charTo

                Dim pieces As New List(Of TextPiece)
                Dim x As Single = 0
                Dim lineStart As Integer = pos
                For Each run As TextRun In GetRuns(pos, paraEnd)
                    Dim k As Integer = 0
                    While k < run.Text.Length
                        Dim rest As String = run.Text.Substring(k)
                        Dim w As Single = g.MeasureString(rest, run.Font, PointF.Empty, fmt).Width
                        If x + w <= area.Width Then
                            pieces.Add(MakePiece(g, rest, run, w))
                            x += w
                            k = run.Text.Length
                        Else
                            ' Only part of the run fits: break there, at a space when there is one.
                            Dim n As Integer = FitCount(g, rest, run.Font, area.Width - x, fmt)
                            Dim sp As Integer = rest.LastIndexOf(" "c, Math.Max(0, n - 1), n)
                            If n < rest.Length AndAlso sp > 0 Then n = sp + 1
                            If n = 0 AndAlso pieces.Count = 0 Then n = 1
                            If n > 0 Then
                                Dim part As String = rest.Substring(0, n)
                                pieces.Add(MakePiece(g, part, run, g.MeasureString(part, run.Font, PointF.Empty, fmt).Width))
                            End If
                            k += n
                            If Not DrawLine(g, pieces, area, y, fmt, FontAt(lineStart, g)) Then Return lineStart
                            pieces.Clear()
                            x = 0
                            lineStart = run.Start + k
                        End If
                    End While
                Next
                If Not DrawLine(g, pieces, area, y, fmt, FontAt(lineStart, g)) Then Return lineStart

                If paraEnd >= charTo Then Return charTo
                pos = paraEnd + 1
                ' A form feed is a page break: the next page starts after it.
                If txt(paraEnd) = ControlChars.FormFeed Then Return pos
            End While
        Finally
            Me.Select(keepStart, keepLength)
            fmt.Dispose()
        End Try
        Return charTo
    End Function

    ' Draws one printed line at y and moves y down, or answers False when it does not fit below
    ' what the page already holds (the first line of a page is always drawn).
    Private Function DrawLine(g As Graphics, pieces As List(Of TextPiece), area As Rectangle, ByRef y As Single, fmt As StringFormat, emptyFont As Font) As Boolean
        Dim lineH As Single = 0
        For Each p As TextPiece In pieces
            lineH = Math.Max(lineH, p.Height)
        Next
        If lineH = 0 Then lineH = emptyFont.GetHeight(g)
        If y + lineH > area.Bottom AndAlso y > area.Top Then Return False
        Dim x As Single = area.Left
        For Each p As TextPiece In pieces
            Using b As New SolidBrush(p.Color)
                ' Pieces in smaller fonts sit on the same bottom line as the tallest one.
                g.DrawString(p.Text, p.Font, b, x, y + lineH - p.Height, fmt)
            End Using
            x += p.Width
        Next
        y += lineH
        Return True
    End Function

    Private Function MakePiece(g As Graphics, s As String, run As TextRun, w As Single) As TextPiece
        Return New TextPiece With {.Text = s, .Font = run.Font, .Color = run.Color, .Width = w, .Height = run.Font.GetHeight(g)}
    End Function

    ' The longest start of s that fits in avail, found by halving.
    Private Function FitCount(g As Graphics, s As String, f As Font, avail As Single, fmt As StringFormat) As Integer
        Dim lo As Integer = 0
        Dim hi As Integer = s.Length
        While lo < hi
            Dim m As Integer = (lo + hi + 1) \ 2
            If g.MeasureString(s.Substring(0, m), f, PointF.Empty, fmt).Width <= avail Then
                lo = m
            Else
                hi = m - 1
            End If
        End While
        Return lo
    End Function

    ' The characters from fromIdx up to toIdx, split where the font or the colour changes.
    Private Function GetRuns(fromIdx As Integer, toIdx As Integer) As List(Of TextRun)
        Dim runs As New List(Of TextRun)
        Dim txt As String = Text
        Dim cur As TextRun = Nothing
        For i As Integer = fromIdx To toIdx - 1
            Me.Select(i, 1)
            Dim f As Font = If(SelectionFont, Font)
            Dim c As Color = SelectionColor
            If c.IsEmpty Then c = ForeColor
            ' A tab prints as a space, so the character count stays the same.
            Dim ch As Char = If(txt(i) = ControlChars.Tab, " "c, txt(i))
            If cur IsNot Nothing AndAlso cur.Font.Equals(f) AndAlso cur.Color.ToArgb() = c.ToArgb() Then
                cur.Text &= ch
            Else
                cur = New TextRun With {.Start = i, .Text = ch, .Font = f, .Color = c}
                runs.Add(cur)
            End If
        Next
        Return runs
    End Function

    ' The font at a character, for the height of an empty line.
    Private Function FontAt(idx As Integer, g As Graphics) As Font
        If idx >= 0 AndAlso idx < TextLength Then
            Me.Select(idx, 1)
            If SelectionFont IsNot Nothing Then Return SelectionFont
        End If
        Return Font
    End Function

End Class
