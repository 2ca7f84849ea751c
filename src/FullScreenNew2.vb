' Declares the state of a full-screen Windows Forms window: designer-bound toolbar buttons,
' drop-downs and menu items, fields tracking the current song, playlist entry, image and page, and
' defaults for drawn annotations. Field initializers run once per instance at construction, so the
' pen, highlight and text colours and the annotation fonts take whatever values CurrentUser holds
' when the form is created. Win32 functions are declared for key-state queries, caret hiding and
' toggling WOW64 file-system redirection.
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Tools
Imports Syncfusion.ComponentModel
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports MibeVel.PMWinAPI
Imports WMPLib
Imports AxWMPLib
Imports System.Security.Permissions
Imports GdPicture14
Imports System.Xml.Serialization

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FullScreenNew2
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these WithEvents lets Handles clauses in the class attach to them, and assigning a
    ''' different instance to one of these fields moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents tsbFillEllipse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbFillRoundRect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbGallery As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbMarkers As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbRubber As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsbRFine2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbRMedium2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbRBroad2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsLink As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsPageJump As System.Windows.Forms.ToolStripButton
    Friend WithEvents msActions As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsBurnAnnot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmDeleteAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm50 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm100 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm150 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm200 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmZoomIN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmZoomOUT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmFitToViewer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmKeyboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbCopy As System.Windows.Forms.ToolStripButton

    Public PLIndex As Integer
    Private m_closed As Boolean
    Public mySong As Song
    Private intPos As Integer
    Private imgCount As Integer
    Public curImage As Integer
    Private imgToPage As Integer
    Private dFSize As Single
    Private pPlaylist As Boolean
    Public listType As Integer
    ''' <summary>
    ''' Created with each form instance as part of field initialization, unlike frmTempo below,
    ''' which stays Nothing until code assigns it.
    ''' </summary>
    Private frmNotes As New SongNotes
    Private frmTempo As Tempo
    Private mbDoFirst As Boolean
    ''' <summary>
    ''' GetKeyState reports the state of one virtual key for the calling thread's message queue. Per
    ''' the Windows API, the high-order bit of its 16-bit result means the key is down, and the
    ''' low-order bit holds a toggle state.
    ''' </summary>
    Private Declare Function GetKeyState Lib "user32" (ByVal nVirtKey As Integer) As Integer

    ' Caret vars
    Private Declare Function HideCaret Lib "user32.dll" (ByVal hwnd As IntPtr) As Integer
    Private showCaret As Boolean
    Private topLine As Integer
    Private nextNon_spaceLine As Integer
    Private prevNon_spaceLine As Integer
    Private next_spaceLine As Integer
    Private prev_spaceLine As Integer

    ''' <summary>
    ''' These are the standard Windows virtual-key codes: 1 and 2 for the left and right mouse
    ''' buttons, and &amp;H25 to &amp;H28 for the Left, Up, Right and Down arrow keys, in that
    ''' order. They are values suitable for GetKeyState.
    ''' </summary>
    Private Const VK_LBUTTON As Integer = 1
    Private Const VK_LEFT As Integer = &H25
    Private Const VK_RBUTTON As Integer = 2
    Private Const VK_RIGHT As Integer = &H27
    Private Const VK_UP As Integer = &H26
    Private Const VK_DOWN As Integer = &H28

    ''' <summary>
    ''' On a 32-bit process under 64-bit Windows, the disable call turns off file-system redirection
    ''' for the calling thread only and writes the previous state into oldvalue. That same value
    ''' must be passed to the revert call to restore redirection.
    ''' </summary>
    Private Declare Function Wow64DisableWow64FsRedirection Lib "kernel32" (ByRef oldvalue As IntPtr) As Boolean
    Private Declare Function Wow64RevertWow64FsRedirection Lib "kernel32" (ByVal oldvalue As IntPtr) As Boolean

    Private mbMusicDisplayed As Boolean
#Region "Music controls"

    Private mbpbUp As Boolean
#End Region
    Private pImageCtl As imagectl

    Public rtbhidden As RichTextBoxPrintCtrl
    Private rtbtrans As RichTextBoxPrintCtrl
    Private rtbfNotes As RichTextBoxPrintCtrl
    Private rtbCapo As RichTextBoxPrintCtrl
    Private tpb As TextToPictureBox
    Public curChordsheet As Integer
    Private curPage As Integer
    Private TitleHeight As Integer
    Public mbFirst As Boolean
    Private dtTime As Date
    Private pw As Integer
    Private ph As Integer
    Private strFretNo As String

#Region "Set Shape Props"
    Private m_curAnnotated As Boolean

    Private m_musicsymbols As InsertSymbol
    Private m_marks As InsertMark
    Public mbDispAnnotTip As Boolean

    Private oskProcess As System.Diagnostics.Process


    Private tempFolder As String

    Public mbInsertingSymbol As Boolean

    Public mbInsertingMarks As Boolean


    Private curAnnotation As PageAnnotation

    Private mbAdded As Boolean
    Private m_StrokingColor As Color
    Private m_FillingColor As Color

    Private m_penWidth As Single
    Private m_drawingMode As Integer

    ''' <summary>
    ''' Eraser and freehand-highlight widths start five times wider than the rectangle, ellipse,
    ''' line and freehand widths (0.1 against 0.02). Each tool keeps its own field, so changing one
    ''' leaves the others as they are.
    ''' </summary>
    Private eraserLinew As Single = 0.1F
    Private fhHLLineWidth As Single = 0.1F
    Private rcLineWidth As Single = 0.02F
    Private frcLineWidth As Single = 0.02F
    Private elLineWidth As Single = 0.02F
    Private felLineWidth As Single = 0.02F
    Private lnLineWidth As Single = 0.02F
    Private fhLineWidth As Single = 0.02F


    ''' <summary>
    ''' Color is a structure, so each field holds its own copy of the CurrentUser value read at
    ''' construction. Both highlight fields start equal, and so do all three pen-based fields, but
    ''' later changes to CurrentUser or to one field do not reach the others.
    ''' </summary>
    Private pHighlightRectColour As Color = CurrentUser.HighlightColour
    Private pHighlightColour As Color = CurrentUser.HighlightColour
    Private pShapeOutlineColour As Color = CurrentUser.PenColour
    Private plineColour As Color = CurrentUser.PenColour
    Private pPencolour As Color = CurrentUser.PenColour
    ''' <summary>
    ''' Unlike the fields above, these two fill defaults are fixed values: solid red for shape fill
    ''' and fully transparent for the text-box fill.
    ''' </summary>
    Private pShapeFillColour As Color = Color.Red
    Private pTextForeColour As Color = CurrentUser.AnnotTextColour
    Private ptbFillColour As Color = Color.Transparent

    ''' <summary>
    ''' Arrowheads start 5 wide and 7 high and drawn filled.
    ''' </summary>
    Private m_arrowWidth As Single = 5
    Private m_arrowheight As Single = 7
    Private mb_arrowFilled As Boolean = True

    Private allowCoolMove As Boolean
    Private myCoolPoint As Point

    Private allowPropMove As Boolean
    Private pCoolPoint As Point
    ''' <summary>
    ''' A fixed placeholder string, so code can tell unedited text apart by comparing against this
    ''' value.
    ''' </summary>
    Private Const pDefaultText As String = "Double-click to type"

    ''' <summary>
    ''' Two separate Font instances are built from ff at CurrentUser.AnnotTextSize. Since a Font
    ''' cannot be changed after it is created, giving either field a new size or style means
    ''' assigning a new Font to that field.
    ''' </summary>
    Private annFont As Font = New Font(ff, CurrentUser.AnnotTextSize)
    Private annSFont As Font = New Font(ff, CurrentUser.AnnotTextSize)
    ''' <summary>
    ''' Shape, line, text and freehand opacities each start at 1 and are kept separately per kind of
    ''' annotation.
    ''' </summary>
    Private pShapeOpacity As Single = 1

    Private pLineOpacity As Single = 1
    Private pTextOpacity As Single = 1
    Private pfhOpacity As Single = 1
#End Region
    Private cursorposn As Point
    Private mbKeepDrawing As Boolean
    Public pMusicSymbol As String
    Public pjumpmark As String
    Public pPageNo As String

    Private mbTextEditing As Boolean
    Private mbSaved As Boolean
    Private curPLSong As PLSong
    Private curSong As Song
    Private curRow As DataRow

    Private mbEscaping As Boolean
    Public mbEditNotes As Boolean
    Private curAutoPL As Boolean
    Private mbAddPL As Boolean
    Public mbDisplayNow As Boolean
    Private mbEditMode As Boolean
    Private mbaction As Boolean
    Private mbPLfirst As Boolean
    Private mbNavScrollLeft As Boolean
    Private intpadding As Integer
    Private intscrollposX As Integer

    Private currentPoint As Point

    Private ptStored As Boolean

    Private mbDefaultStarted As Boolean
    Private indexFingering As Integer
    Private pFingersymbol As String

    Private mbcancelannot As Boolean
    Private strjumpmark As String
    Private intMarkType As Integer

    Private intctlsWidth As Integer
    Private intCurDisplay As Integer

    Private mbkeydown As Boolean

    Private mbkeydown2 As Boolean

    Private mbTabletMode As Boolean
    Private pPlayer As PMmediaplayer
    Private mbStopAnnot As Boolean
    Private intcurannotIdx As Integer
    Private annotXML As String
    Public mbInsertingPJump As Boolean

    Private m_pagejump As InsertGoTo
    Private strannotxml As String
    Private mbCopied As Boolean

    Private plvisible As Boolean
End Class
