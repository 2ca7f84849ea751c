''' <summary>
''' Scrolls a RichTextBoxPrintCtrl by sending Win32 messages to its window handle, mostly jumping
''' between blocks of text separated by blank lines. EM_GETFIRSTVISIBLELINE gives the current top
''' line, and the Lines array is scanned from there for a blank line. EM_LINESCROLL then moves by
''' the difference, because it takes a relative line count rather than an absolute position. Page
''' moves use WM_VSCROLL instead.
''' </summary>
Module MoveDisplay
    ''' <summary>
    ''' Standard Win32 message and scroll-bar codes passed to SendMessage.
    ''' </summary>
    Private Const WM_VSCROLL As Integer = &H115
    Private Const SB_LINEDOWN As Integer = &H1
    Private Const EM_LINESCROLL As Integer = &HB6
    Private Const EM_GETFIRSTVISIBLELINE = &HCE
    Private Const SB_LINEUP = 0
    Private Const SB_PAGEDOWN = 3
    Private Const SB_PAGEUP = 2

    Private Declare Function SendMessage Lib "user32.dll" Alias "SendMessageA" ( _
    ByVal hWnd As System.IntPtr, _
    ByVal msg As Integer, _
    ByVal wParam As Integer, _
    ByVal lParam As Integer) As Integer

    ''' <summary>
    ''' Top line read by the last Down, Space or Up key in ScrollText, kept as shared public state.
    ''' </summary>
    Public iLine As Integer = 0

    Public Function NextSpaceLine(rtb As RichTextBoxPrintCtrl) As Integer
        Dim topLine As Integer

        '  Find the top line in the display
        topLine = SendMessage(rtb.Handle, EM_GETFIRSTVISIBLELINE, _
          0, 0)

        '' If this line is a standard line, scroll forwards until
        '' a space line is reached
        Try
            While Trim(rtb.Lines(topLine)) = ""
                topLine = topLine + 1
                If (topLine >= rtb.Lines.Length) Then Exit While
            End While

            If topLine < rtb.Lines.Length Then
                While Trim(rtb.Lines(topLine)) <> ""
                    topLine = topLine + 1
                    If (topLine >= rtb.Lines.Length) Then Exit While
                End While
            End If
        Catch
        End Try

        Return topLine
    End Function

    Public Function PrevSpaceLine(rtb As RichTextBoxPrintCtrl) As Integer
        Dim topLine As Integer

        ' Find the top line in the display
        topLine = SendMessage(rtb.Handle, EM_GETFIRSTVISIBLELINE, _
          0, 0)

        '' If this line is a standard line, scroll backwards until
        '' a space line is reached
        Try
            If topLine <= 0 Then Return 0
            topLine = topLine - 1
            While Trim(rtb.Lines(topLine)) = ""
                topLine = topLine - 1
                If topLine <= 0 Then Exit While
            End While
            If topLine > 0 Then
                While Trim(rtb.Lines(topLine)) <> ""
                    topLine = topLine - 1
                    If (topLine <= 0) Then
                        Exit While
                    End If
                End While
            End If
        Catch
        End Try
        If topLine < 0 Then topLine = 0
        Return topLine
    End Function

    Public Function FirstVisibleLine(rtb As RichTextBoxPrintCtrl) As Integer
        FirstVisibleLine = SendMessage(rtb.Handle, EM_GETFIRSTVISIBLELINE, _
          0, 0)

    End Function

    ''' <summary>
    ''' EM_LINESCROLL is relative, so intLine is a number of lines to move from the current
    ''' position, negative for up.
    ''' </summary>
    Public Sub ScrollTo(rtb As RichTextBoxPrintCtrl, intLine As Integer)
        SendMessage(rtb.Handle, EM_LINESCROLL, 0, intLine)
    End Sub

    ''' <summary>
    ''' Moves the caret to the start of line sTo, then scrolls by sTo minus sFrom lines; for
    ''' example, 10 to 14 scrolls down 4. A negative first-char index means sTo is not a line of the
    ''' text, and then nothing moves.
    ''' </summary>
    Public Sub ScrollDown(rtb As RichTextBoxPrintCtrl, sFrom As Integer, sTo As Integer)
        If sTo > sFrom Then
            ' OK, the selection length is positive and so down scrolling is possible.
            ' Try scrolling, but do it in multiples of the font at this point.
            If rtb.GetFirstCharIndexFromLine(sTo) >= 0 Then
                rtb.SelectionStart = rtb.GetFirstCharIndexFromLine(sTo)
                SendMessage(rtb.Handle, EM_LINESCROLL, 0, sTo - sFrom)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Upward counterpart of ScrollDown: going from 14 to 10 gives an offset of -4, which
    ''' EM_LINESCROLL takes as four lines up.
    ''' </summary>
    Public Sub ScrollUp(rtb As RichTextBoxPrintCtrl, sFrom As Integer, sTo As Integer)
        If sTo < sFrom Then
            ' OK, the selection length is negative and so up scrolling is possible.
            ' Try scrolling, but do it in multiples of the font at this point.
            If rtb.GetFirstCharIndexFromLine(sTo) >= 0 Then

                rtb.SelectionStart = rtb.GetFirstCharIndexFromLine(sTo)
                SendMessage(rtb.Handle, EM_LINESCROLL, 0, sTo - sFrom)
            End If
        End If
    End Sub

    Public Sub ScrollPageDown(ByVal rtb As RichTextBoxPrintCtrl)
        SendMessage(rtb.Handle, WM_VSCROLL, SB_PAGEDOWN, 0)
    End Sub

    Public Sub ScrollPageUp(ByVal rtb As RichTextBoxPrintCtrl)
        SendMessage(rtb.Handle, WM_VSCROLL, SB_PAGEUP, 0)
    End Sub

    Public Sub ScrollText(ByVal rtb As RichTextBoxPrintCtrl, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim iOffSet As Integer = 0
        Dim curLine As Integer = 0

        With rtb
            Select Case e.KeyCode
                Case Keys.Down, Keys.Space
                    iLine = SendMessage(.Handle, EM_GETFIRSTVISIBLELINE, 0, 0)
                    For curLine = iLine + 1 To .Lines.Length - 1
                        If Trim(.Lines(curLine)) = "" Then Exit For
                    Next
                    If curLine = rtb.Lines.Length Then
                        curLine = curLine - 1
                    End If
                    iOffSet = curLine - iLine
                    .SelectionStart = .GetFirstCharIndexFromLine(curLine)
                    If iOffSet > 0 Then
                        SendMessage(.Handle, EM_LINESCROLL, 0, iOffSet)
                    End If

                ' Searches upward from the line above the top; if no blank line is found, the loop
                ' ends at -1, which is clamped to 0, and a zero offset scrolls nothing.
                Case Keys.Up
                    iLine = SendMessage(.Handle, EM_GETFIRSTVISIBLELINE, 0, 0)
                    For curLine = iLine - 1 To 0 Step -1
                        If Trim(.Lines(curLine)) = "" Then Exit For
                    Next
                    If curLine < 0 Then
                        curLine = 0
                    End If
                    iOffSet = curLine - iLine
                    .SelectionStart = .GetFirstCharIndexFromLine(curLine)
                    If iOffSet < 0 Then
                        SendMessage(.Handle, EM_LINESCROLL, 0, iOffSet)
                    End If
                Case Keys.PageDown
                    SendMessage(.Handle, WM_VSCROLL, SB_PAGEDOWN, 0)
                Case Keys.PageUp
                    SendMessage(.Handle, WM_VSCROLL, SB_PAGEUP, 0)
            End Select
        End With
    End Sub

End Module
