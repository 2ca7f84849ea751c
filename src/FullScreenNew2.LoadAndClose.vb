' Sets up, tears down and handles pointer events for a full-screen viewing form. On load, it
' paints tool strips, menus, panels and labels in the current user's colours and font, creates two
' hidden rich-text controls, starts a new displayed-songs collection, resets the state flags, and
' hides navigation and tool strip panels. On closing, audio is stopped before the form is gone;
' after closing, usage stats are recorded and the image is cleared, and each step swallows its own
' errors. Mouse moves choose the cursor from where the pointer sits in the viewing panel, and
' mouse-up reaches CheckMouseUp only while the form is open, not escaping and not editing
' annotations.
Imports VB = Microsoft.VisualBasic
Imports VistaDB
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports GdPicture14
Imports System.Drawing.Drawing2D

Partial Public Class FullScreenNew2
    Inherits System.Windows.Forms.Form

    Public WithEvents pb As GdPicture14.GdViewer

    Private WithEvents picviewer As New imagectl
    Private WithEvents thispicviewer As GdViewer

    ''' <summary>
    ''' Turns the offset into a positive capo number: negatives are negated and positives are taken
    ''' from 12. For example, -3 gives " (Capo 3)", 5 gives " (Capo 7)", and 0 gives " (Capo 0)".
    ''' strFretNo always ends up non-empty.
    ''' </summary>
    Private Sub setFret(intT As Integer)
        strFretNo = ""
        Dim nT As Integer = intT
        If nT < 0 Then
            nT = -nT
        ElseIf nT > 0 Then
            nT = 12 - nT
        End If
        strFretNo = " (Capo " & nT & ")"
    End Sub

    ''' <summary>
    ''' A key release is replayed through the key-down handler, so keys act on release too, except
    ''' while notes are being edited.
    ''' </summary>
    Private Sub FullScreen_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If Not mbEditNotes Then
            FullScreen_KeyDown(sender, e)
        End If
    End Sub

    Private Sub FullScreenNew_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        pnlNavBar.VerticalScroll.Maximum = 0
        pnlNavBar.AutoScroll = False

        BackColor = CurrentUser.controlBackColour
        scFS.Panel1.BackColor = CurrentUser.controlBackColour
        setButton(btnLeftScroll)
        setButton(btnRightScroll)

        With tsMain
            .BackColor = CurrentUser.controlBackColour
            For Each ts As ToolStripItem In .Items
                setDropDowns(ts)
            Next
        End With

        With msActions
            .BackColor = CurrentUser.mainBackColour
            For Each it As ToolStripItem In .Items
                it.ForeColor = CurrentUser.controlForeColour
                it.BackColor = CurrentUser.controlBackColour
                it.Font = New Font(My.Settings.fontctl.FontFamily, CurrentUser.ctlFontsize, FontStyle.Regular)
            Next
        End With


        With msOnScreen
            .BackColor = CurrentUser.mainBackColour
            .Font = New Font(My.Settings.fontctl.FontFamily, CurrentUser.ctlFontsize, FontStyle.Regular)
            ' Items are typed as Object and tested, because the strip can hold items that are not
            ' menu items; only ToolStripMenuItems get text-only display and user colours.
            For Each it As Object In .Items
                If TypeOf it Is ToolStripMenuItem Then
                    Dim oit As ToolStripMenuItem = CType(it, ToolStripMenuItem)
                    oit.DisplayStyle = ToolStripItemDisplayStyle.Text
                    oit.ForeColor = CurrentUser.controlForeColour
                    oit.BackColor = CurrentUser.controlBackColour
                End If
            Next
        End With

        showNavigation(False)
        mbEscaping = False

        mbFirst = False
        mbAdded = False
        gCanvas = False
        dtTime = DateTime.Now

        lblFocus.BorderStyle = BorderStyle.None
        lblFocus.Text = ""
        lblFocus.AutoSize = True

        ' With word wrap off and a width of 5000, text in these invisible controls stays on
        ' unwrapped lines.
        rtbhidden = New RichTextBoxPrintCtrl

        With rtbhidden
            .Visible = False
            .WordWrap = False
            .Width = 5000
            .Height = 2000
        End With
        rtbtrans = New RichTextBoxPrintCtrl

        With rtbtrans
            .Visible = False
            .WordWrap = False
            .Width = 5000
            .Height = 2000
        End With

        lblFocus.ForeColor = CurrentUser.userRTFColour.Textcol
        lblFocus.Font = New Font(ff, 16, FontStyle.Bold)

        ' A fresh collection on every load; FormClosed reads its Count to decide whether stats are
        ' written.
        VistaDBConn.curDisplayedSongs = New VB.Collection

        scFS.Panel1.BackColor = CurrentUser.controlBackColour
        lblpaging.BackColor = CurrentUser.controlBackColour
        lblpaging.ForeColor = CurrentUser.controlForeColour
        tscMain.LeftToolStripPanel.BackColor = CurrentUser.controlBackColour
        tscMain.TopToolStripPanel.BackColor = CurrentUser.controlBackColour

        mbkeydown2 = False

        setWhitetoolstrip(tsMain)

        ' Tool strip panels start hidden, and the top and left panels are always toggled together.
        ShowToolstrips(False)
    End Sub

    Private Sub ShowToolstrips(bVal As Boolean)
        With tscMain
            .TopToolStripPanelVisible = bVal
            .LeftToolStripPanelVisible = bVal
        End With
    End Sub

    Private Sub FullScreenNew_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Runs before FormClosed, so audio is shut while the form still exists.
        closeAudio()
    End Sub

    Private Sub FullScreen_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Set first so that MouseUp ignores any event arriving during teardown.
        m_closed = True
        Try
            ' Stats are written only when at least one song was shown; a failure here is ignored
            ' so image cleanup still runs.
            If VistaDBConn.curDisplayedSongs.Count > 0 Then
                VistaDBConn.AddToStats()
            End If
        Catch ex As Exception

        End Try
        Try
            If Not pImageCtl Is Nothing Then
                ' The image is cleared before DeletePics runs.
                pImageCtl.clearImage()

                DeletePics()
            End If
        Catch ex As Exception

        End Try

        mbEscaping = False
    End Sub

    Private Sub FullScreen_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        ' The cursor is left as it is while annotations are being edited.
        If Not picviewer.AnnoteEditing Then

            ChangeCursor(sender)
        End If
    End Sub

    Private Sub FullScreen_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        If Not m_closed Then
            If Not (picviewer.AnnoteEditing) And Not mbEscaping Then
                CheckMouseUp(sender, e)
            End If
        End If
    End Sub

    Private Sub ChangeCursor(sender As Object)

        Dim xMouse As Integer
        Dim yMouse As Integer
        ' These are Cursor.Position converted to the viewing panel's coordinates.
        Dim pt As Point = scFS.Panel1.PointToClient(Cursor.Position)
        xMouse = pt.X
        yMouse = pt.Y

        If Not mbEscaping Then

            Try
                Dim width As Integer = scFS.Panel1.Width
                ' The paging label's height is excluded, so the zones cover only the viewing area.
                Dim height As Integer = scFS.Panel1.Height - lblpaging.Height

                With Me
                    ' The outer 15% band on any side gives a hand cursor. For a 1000×600 area, x
                    ' below 150 or above 850, or y below 90 or above 510, qualifies.
                    If xMouse < width * 0.15 Or xMouse > width * 0.85 _
                        Or yMouse < height * 0.15 Or yMouse > height * 0.85 Then
                        .Cursor = Cursors.Hand
                    ElseIf TypeOf sender Is GdPicture14.GdViewer Then
                        Dim oT As GdPicture14.GdViewer = CType(sender, GdPicture14.GdViewer)
                        ' Over a viewer, the point becomes relative to the viewer's corner and is
                        ' tested against the central 30–70% box. For example, a viewer at Left 100
                        ' with pointer x 500 gives 400, which falls inside 300–700 for width 1000.
                        xMouse = xMouse - oT.Left
                        yMouse = yMouse - oT.Top
                        If (xMouse < width * 0.7 And xMouse > width * 0.3) And (yMouse < height * 0.7 And yMouse > height * 0.3) Then
                            .Cursor = Cursors.Hand
                        Else
                            .Cursor = Cursors.Default
                        End If
                        oT = Nothing
                    Else
                        .Cursor = Cursors.Default
                    End If
                End With
            Catch ex As Exception
                'Just don't change cursor
            End Try


        End If
    End Sub
End Class
