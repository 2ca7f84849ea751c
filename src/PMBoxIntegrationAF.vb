' Declares the main window of a Windows Forms application: the controls it shows, a web-service
' client, and the fields that hold its working state. The controls include four DataGridViews,
' each declared next to a count label, a search TextBox and a search Button, plus two rich-text
' panes, two filter toolbars, a progress bar with a cancel button, and two Syncfusion popup
' containers. The constructor builds every control through InitializeComponent. Dispose releases
' the designer's component container and then the base form. The plain fields are shared,
' form-wide state: flags, counters, sizes, sort settings and accumulated message strings.
Imports Microsoft.Win32
Imports WMPLib
Imports VistaDB
Imports VistaDB.Engine
Imports VistaDB.Engine.VistaDB
Imports VistaDB.DDA
Imports VistaDB.Provider
Imports System.ComponentModel
Imports System.IO.Ports
Imports System.Threading.Thread
Imports System.Xml.Serialization
Imports System.Security.Cryptography.X509Certificates
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.Security.Cryptography

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PMBoxIntegrationAF
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run before any control field is touched, because each WithEvents
    ''' field stays Nothing until it is assigned there, and Handles-clause handlers attach only at
    ''' that assignment.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally ensures the base form still releases its window handle and child
        ' controls even if disposing the component container throws.
        Try
            ' Managed components are disposed only when disposing is True, meaning an explicit
            ' Dispose call rather than finalization, and only if the container was ever created,
            ' since it can be Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets code anywhere in the assembly reach these controls. Assigning a new
    ''' instance to one of these fields moves its Handles-clause handlers onto that instance.
    ''' </summary>
    Friend WithEvents tlpHeader As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnLogin As System.Windows.Forms.Button
    Friend WithEvents lblStorage As System.Windows.Forms.Label
    Friend WithEvents btnupgrade As System.Windows.Forms.Button
    Friend WithEvents flpProgess As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lblUsed As System.Windows.Forms.Label
    Friend WithEvents lblRemain As System.Windows.Forms.Label
    Friend WithEvents pnlProgess As System.Windows.Forms.Panel
    Friend WithEvents tlpProgress As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents pbProcess As System.Windows.Forms.ProgressBar
    Friend WithEvents lblOperation As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents scMain As System.Windows.Forms.SplitContainer
    Friend WithEvents tlpSongs As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tlpLog As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSavePMlog As System.Windows.Forms.Button
    Friend WithEvents btnPMBoxSaveLog As System.Windows.Forms.Button
    Friend WithEvents rtbPM4 As System.Windows.Forms.RichTextBox
    Friend WithEvents rtbPMBox As System.Windows.Forms.RichTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnFilterBox As System.Windows.Forms.Button
    Friend WithEvents btnDeleteRow As System.Windows.Forms.Button
    Friend WithEvents btnFilterPC As System.Windows.Forms.Button
    Friend WithEvents btnUpload As System.Windows.Forms.Button
    Friend WithEvents btnDownload As System.Windows.Forms.Button
    Friend WithEvents tlpBottom As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnLog As System.Windows.Forms.Button
    Friend WithEvents btnStore As System.Windows.Forms.Button
    Friend WithEvents btnOptions As System.Windows.Forms.Button
    Friend WithEvents lblOptions As System.Windows.Forms.Label
    ''' <summary>
    ''' The Syncfusion TabControlAdv fields each come with their own TabPageAdv pages: 3 and 4 are
    ''' declared after tcBox, and 1 and 2 after tcLocal.
    ''' </summary>
    Friend WithEvents tcBox As Syncfusion.Windows.Forms.Tools.TabControlAdv
    Friend WithEvents TabPageAdv3 As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents TabPageAdv4 As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents btnMore As System.Windows.Forms.Button
    Friend WithEvents tcLocal As Syncfusion.Windows.Forms.Tools.TabControlAdv
    Friend WithEvents TabPageAdv1 As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents TabPageAdv2 As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbStart As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents pnlContainer As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents totLocal As System.Windows.Forms.Label
    Friend WithEvents dgvLocal As System.Windows.Forms.DataGridView
    Friend WithEvents tbPMsearch As System.Windows.Forms.TextBox
    Friend WithEvents btnSearchPM As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSelAll As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A BackgroundWorker runs DoWork off the UI thread. Controls must be updated from
    ''' ProgressChanged or RunWorkerCompleted, not from inside DoWork.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents cmsSavedPL As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmPreviewPL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteSelectedRowsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DeleteSelctedRowsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents totPMBox As System.Windows.Forms.Label
    Friend WithEvents dgvPMBox As System.Windows.Forms.DataGridView
    Friend WithEvents tbPMBoxSearch As System.Windows.Forms.TextBox
    Friend WithEvents btnSearchPMBox As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents totLocalPL As System.Windows.Forms.Label
    Friend WithEvents dgvLocalPL As System.Windows.Forms.DataGridView
    Friend WithEvents tbPMPLSearch As System.Windows.Forms.TextBox
    Friend WithEvents btnPMPLSearch As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents totBoxPL As System.Windows.Forms.Label
    Friend WithEvents dgvBoxPL As System.Windows.Forms.DataGridView
    Friend WithEvents tbBoxPLSearch As System.Windows.Forms.TextBox
    Friend WithEvents btnBoxPLSearch As System.Windows.Forms.Button
    ''' <summary>
    ''' PopupControlContainer is a Syncfusion popup host. Nothing in these declarations ties it to a
    ''' control; that link is set elsewhere.
    ''' </summary>
    Friend WithEvents popupFilter As Syncfusion.Windows.Forms.PopupControlContainer
    Friend WithEvents btnLogout As System.Windows.Forms.Button
    Friend WithEvents tsPC As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel6 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbfilter As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsbPCOnly As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPCSync As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPCNewer As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPCOlder As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPCAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBox As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbBoxFilter As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsbBoxOnly As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbBoxSync As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbBoxNewer As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbBoxOlder As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbBoxAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnMyBox As System.Windows.Forms.Button
    Friend WithEvents tlpAccount As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblUserAccount As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lbluserName As System.Windows.Forms.ToolStripLabel
    Friend WithEvents popupAccount As Syncfusion.Windows.Forms.PopupControlContainer
    Friend WithEvents btnInfo As System.Windows.Forms.Button
    Friend WithEvents tsHelp As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Field initializers run before the constructor body, so this SOAP client exists before
    ''' InitializeComponent. A WCF client built with no arguments reads its endpoint from
    ''' configuration, and if that configuration is missing, creating the form throws.
    ''' </summary>
    Private PMService As PM5WebService.PM5userSoapClient = New PM5WebService.PM5userSoapClient()

    ''' <summary>
    ''' Class-level Dim means Private. The Integers start at 0, the Boolean at False, and errmessage
    ''' at Nothing rather than an empty string.
    ''' </summary>
    Dim thisSongID As Integer, thisPLID As Integer, errmessage As String
    Dim mbSuccess As Boolean
    ''' <summary>
    ''' mbImgDownloaded is the only flag here that starts True. Any check of it before it is first
    ''' set will read True.
    ''' </summary>
    Dim mbImgDownloaded As Boolean = True
    Dim mbEdit As Boolean = False
    Dim dupSongID As Integer
    Dim strThreadOp As String
    Dim mbUpdating As Boolean = False
    Dim intOverwrite As Integer
    Dim mbUploaded As Boolean = False
    Dim strRTBmessage As String = ""

    ''' <summary>
    ''' Nothing assigns drv or mgr here, so both stay Nothing, and drvIndex and drvCount stay 0,
    ''' until set.
    ''' </summary>
    Private drv As DataGridViewRow
    Private drvIndex As Integer
    Private drvCount As Integer
    Private mgr As DataGridViewSelectedRowCollection
    Private intPerc As Integer = 0
    ''' <summary>
    ''' mbCancelled starts False. A cancel request stays visible to any later reader until the flag
    ''' is set back to False.
    ''' </summary>
    Private mbCancelled As Boolean

    Private mbSongUpdated As Boolean
    ''' <summary>
    ''' Sizes are Long because an Integer tops out at 2,147,483,647. For example, adding
    ''' 1,500,000,000 bytes twice gives 3,000,000,000, which overflows an Integer but fits in a
    ''' Long.
    ''' </summary>
    Private lnSize As Long = 0
    Private curTotSize As Long = 0
    Private mbStorageWarning As Boolean = False

    ''' <summary>
    ''' Each grid pairs a sorted column with a direction. Until set, the column is Nothing and the
    ''' direction is ListSortDirection.Ascending, the enum's zero value.
    ''' </summary>
    Private PMSortedColumn As DataGridViewColumn
    Private PMsortDirection As ListSortDirection
    Private BoxSortedColumn As DataGridViewColumn
    Private BoxsortDirection As ListSortDirection

    Private lastUpdateSong As String = ""
    ''' <summary>
    ''' dsLocal stays Nothing until assigned, so any read of its tables before that throws
    ''' NullReferenceException.
    ''' </summary>
    Private dsLocal As DataSet
    Private strFilter As String = ""
    Private mbPublisherSong As Boolean
    ''' <summary>
    ''' An unassigned Date field holds Date.MinValue, so a comparison against it before assignment
    ''' treats it as earlier than any real date.
    ''' </summary>
    Private dtCreateDate As Date
    Private visibleRows As Integer = 0
    Dim strMessage As String = ""
    ''' <summary>
    ''' dblPerc is a Double while intPerc is an Integer. If one is computed from the other, a
    ''' conversion such as CInt(55.5) uses banker's rounding and gives 56.
    ''' </summary>
    Dim dblPerc As Double = 0

    Dim strPLSongs As String
    ''' <summary>
    ''' mbConnectionError and mbLibUpdate start False. rtbHidden is Nothing until created.
    ''' </summary>
    Dim mbConnectionError As Boolean = False
    Dim mbLibUpdate As Boolean = False
    Dim rtbHidden As RichTextBoxPrintCtrl
    Dim curMusicKey As String = ""
    ''' <summary>
    ''' These three GUID strings start empty rather than Nothing, so appending to them or calling
    ''' Length works at once.
    ''' </summary>
    Dim missingIconGUIDs As String = ""
    Dim uploadedIconGUIDs As String = ""
    Dim notUploadedIconGuids As String = ""

    ''' <summary>
    ''' intOptions is the only Public state field, so code outside this class can read and change
    ''' it. It starts at 0.
    ''' </summary>
    Public intOptions As Integer = 0
    ''' <summary>
    ''' mbTabChanging starts False, like the other Boolean state fields.
    ''' </summary>
    Dim mbTabChanging As Boolean = False

End Class
