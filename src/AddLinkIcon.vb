' A dialog for adding a link icon. On load it builds a picture viewer inside pnlImage and opens a
' file picker straight away. A chosen picture is shrunk to 128 in the viewer and marks the form as
' changed. Saving checks the inputs, then writes the viewer's image to a temporary PNG in
' picFolder and reads it back as bytes. It deletes that file, inserts the icon through
' spLinkIconUpdated("insert"), adds it to the shared curIcons collection and closes with OK. The
' viewer must exist before getImage loads into it; getImage creates it when it is missing.
Imports System.IO

Public Class AddLinkIcon

    ''' <summary>
    ''' Built by CreateViewer and then reused: getImage clears the old picture rather than building
    ''' a new viewer.
    ''' </summary>
    Dim pImageCtl As imagectl
    ''' <summary>
    ''' BtnSave_Click refuses to save when both mode flags are False, and it demands a new image
    ''' only when mbAdd is True.
    ''' </summary>
    Dim mbEdit As Boolean = True
    Dim mbAdd As Boolean = False

    Dim curIcon As LinkIcon
    ''' <summary>
    ''' Set only when a picture loads into the viewer, and cleared by enablectls; on save it chooses
    ''' between the viewer image and the bytes already held in curIcon.al.
    ''' </summary>
    Dim imgChanged As Boolean
    Dim mbdeleting As Boolean

    Dim imgList As New ImageList
    ''' <summary>
    ''' If the dialog is cancelled, the viewer and flags stay as they were. Load failures go to the
    ''' inner Catch and dialog failures to the outer one.
    ''' </summary>
    Private Sub getImage()
        '-- if already added an image create a new one
        Dim imgDlg As New OpenFileDialog
        Try
            With imgDlg
                .Filter = "Picture files(*.bmp;*.jpg;*.gif;*.png;*.tif;*.tiff)|*.bmp;*.jpg;*.gif;*.png;*.tif;*.tiff"
                .FilterIndex = 1
                .AddExtension = True
                .RestoreDirectory = True
                .Multiselect = False

                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    '-- add the image
                    Dim fspec As String

                    fspec = .FileName
                    Try
                        If pImageCtl Is Nothing Then
                            CreateViewer()
                        Else
                            pImageCtl.clearImage()
                        End If
                        With pImageCtl
                            pImageCtl.AnnotLoaded = False
                            .mypb.BackColor = CurrentUser.userRTFColour.BackColour
                            'icon images are always 128
                            .resizeLinkIcon(128, fspec)
                            ' A nonzero current image is taken as a successful load, and only that
                            ' turns on imgChanged and the Save button.
                            If .ctl_CurrentImage <> 0 Then
                                imgChanged = True
                                tsbSave.Enabled = True
                            End If

                        End With
                    Catch ex As Exception
                        ShowMessageBox(ex.Message, "Error", "OK", "")
                    End Try
                End If
            End With

        Catch ex As Exception
            gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
        End Try

    End Sub
    ''' <summary>
    ''' The viewer is hosted in pnlImage and docked to fill it, at 100% zoom with annotation turned
    ''' off.
    ''' </summary>
    Private Sub CreateViewer()
        '-- Create a parent container (usually a panel)
        pImageCtl = New imagectl(0, pnlImage.Height, pnlImage, 1)
        pImageCtl.intExtraWidth = 0
        With pImageCtl.mypb
            .Dock = DockStyle.Fill
            .SetZoom100()
            .DocumentAlignment = CType(2, GdPicture14.ViewerDocumentAlignment)
        End With
        pImageCtl.AnnotateMe = False

    End Sub

    ''' <summary>
    ''' Any exception here is swallowed so that closing always goes ahead.
    ''' </summary>
    Private Sub ManageLinkIcons_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        Try
            pImageCtl.clearImage()
        Catch ex As Exception
            'ignore error
        End Try

    End Sub

    ''' <summary>
    ''' The viewer is created before getImage, so the browse dialog opens at once with somewhere to
    ''' load the picture.
    ''' </summary>
    Private Sub ManageLinks_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        mbdeleting = False
        '-- create an imagectl for the MDI image
        CreateViewer()
        enablectls(True)
        getImage()

    End Sub
    ''' <summary>
    ''' With True, Save is disabled and imgChanged is cleared; btnURL is disabled either way and
    ''' comes back only through tbURL_TextChanged.
    ''' </summary>
    Private Sub enablectls(ByVal bVal As Boolean)
        btnURL.Enabled = False
        tsbSave.Enabled = Not bVal
        imgChanged = False
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles tsbSave.Click
        If mbAdd = False And mbEdit = False Then ' something is broken, so forget saving
            Exit Sub
        End If
        If mbAdd = True And imgChanged = False Then
            ShowMessageBox(getLangMessage("You must select an image for the icon!") + vbCrLf + getLangMessage("Press the Browse button"), getLangMessage("No image selected"), "OK", "")
            btnBrowse.Focus()
            Exit Sub
        End If
        ' The checks run in a fixed order (mode, image, name, URL), and the first one that fails
        ' focuses its control and leaves without saving.
        If tbName.Text = "" Then
            ShowMessageBox(getLangMessage("You must give the icon a name!"), getLangMessage("No name"), "OK", "")
            tbName.Focus()
            Exit Sub
        End If
        If tbURL.Text = "" Then
            ShowMessageBox(getLangMessage("You must enter a URL!"), getLangMessage("No URL"), "OK", "")
            tbURL.Focus()
            Exit Sub
        End If
        Try
            Dim iLinkIcon As New LinkIcon ' variables that will be assigned
            '-- Do Icon image First (don't want to write things to db if image barfs)
            If imgChanged = True Then
                ' The file name holds a two-digit year, month, day, 12-hour hour, minutes and
                ' seconds.
                Dim fspec As String = picFolder + "\icon_" + Format(Now, "yyMMdd_hh_mm_ss") + ".png"
                '-- save the image
                pImageCtl.savePNG(fspec)

                ' The PNG is read back to get its bytes and then deleted, so only the byte array
                ' in iLinkIcon.al remains.
                Dim fs As New System.IO.FileStream(fspec, _
                                                   System.IO.FileMode.Open, _
                                                   IO.FileAccess.Read)
                Dim br As New System.IO.BinaryReader(fs)
                Dim b() As Byte
                '-- byte array must allow for extra space so add 1
                ReDim b(CInt(fs.Length))
                ' For a 2000-byte file the array has 2001 elements; 2000 are filled and the last
                ' stays zero.
                br.Read(b, 0, CInt(fs.Length)) 'read pic into array 
                fs.Close()
                iLinkIcon.al = b
                My.Computer.FileSystem.DeleteFile(fspec)

            Else
                iLinkIcon.al = curIcon.al
            End If
            ' curIcon is reset here and points at the new icon only after a successful insert.
            curIcon = New LinkIcon

            Try
                With iLinkIcon
                    ' The insert starts from iconID 0 and a fresh GUID; the key below uses
                    ' whatever iconID the insert leaves on the object.
                    .iconID = 0
                    .iconGUID = Guid.NewGuid.ToString
                    .canAssignIcon = True
                    .DefaultName = tbName.Text
                    .DefaultURL = tbURL.Text
                    ' A False result keeps the form open with a message, and nothing is added to
                    ' curIcons.
                    If .spLinkIconUpdated("insert") Then
                        curIcon = iLinkIcon
                        If curIcons Is Nothing Then
                            curIcons = New Collection
                        End If
                        ' The key is the iconID as text after the insert. A duplicate key makes
                        ' Collection.Add throw, and the inner Catch reports it, so the form stays
                        ' open with a message.
                        curIcons.Add(curIcon, curIcon.iconID.ToString)
                        ' Clearing the flags before closing keeps Save disabled in the short time
                        ' the form is still shown.
                        enablectls(True)
                        DialogResult = DialogResult.OK
                        Me.Close()

                    Else

                        ShowMessageBox(getLangMessage("Unable to add this Link Icon"), getLangMessage("Error"), "OK", "")
                    End If

                End With
            Catch ex As Exception
                ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
            End Try
        Catch ex As Exception
            ' Failures while saving or reading the image end up here before any insert is tried,
            ' so nothing is written to the database.
            ShowMessageBox(ex.Message, getLangMessage("Error saving image"), "Ok", "")
        End Try

    End Sub

    Private Sub tsbCancel_Click(sender As Object, e As EventArgs) Handles tsbCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        getImage()
    End Sub

    ''' <summary>
    ''' Process.Start passes the text to the shell. Empty text only moves focus back to the box.
    ''' </summary>
    Private Sub btnURL_Click(sender As Object, e As EventArgs) Handles btnURL.Click
        If tbURL.Text = "" Then
            tbURL.Focus()
            Exit Sub
        End If

        Try
            Process.Start(tbURL.Text)
        Catch ex As Exception
            ShowMessageBox(getLangWebMsg("Cannot open web page. Make sure you are connected to the internet.") + vbCr + getLangMessage("Error: ") + ex.Message, getLangWebMsg("Cannot open web page"), "OK", "")
        End Try
    End Sub

    Public Sub New()


        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub
    Public Sub New(thisID As Integer)


        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' This handler is the only one that turns btnURL on, and it stays off while the URL box is
    ''' empty.
    ''' </summary>
    Private Sub tbURL_TextChanged(sender As Object, e As EventArgs) Handles tbURL.TextChanged
        If tbURL.Text = "" Then
            btnURL.Enabled = False
        Else
            btnURL.Enabled = True
        End If

    End Sub
    Dim secondpass As Boolean = False

End Class
